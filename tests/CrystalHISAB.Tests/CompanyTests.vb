''' <summary>
''' Company settings, the named reports of doCREPORT, the Sales ledger, the period dialog and the
''' sales data set, on a company folder of each test's own.
''' </summary>
Public Class CompanyTests
    Inherits ProgramRun

    ''' <summary>
    ''' Seeds one general row and one system row, then calls Get_Options so that oOPTION1 and oBASE1
    ''' hold them. bill_pay_choose and pur_BtoB are stored as 1 whatever billWise is.
    ''' </summary>
    Private Sub Company(Optional centuryOff As Boolean = False, Optional billWise As Boolean = True, Optional closeDt As Date = #3/31/2026#)
        Sql("INSERT INTO general (Century_Off, bill_wise_pay, bill_pay_choose, pur_BtoB) VALUES (?, ?, 1, 1)", centuryOff, billWise)
        Sql("INSERT INTO system (open_dt, close_dt, co_nm, add1) VALUES (?, ?, 'Acme Traders', '1 Main Road')", #4/1/2025#, closeDt)
        oOPTION1.Get_Options()
    End Sub

    <Theory>
    <InlineData(True, False)>
    <InlineData(False, True)>
    Sub SettingsAreReadFromGeneralAndSystem(centuryOff As Boolean, billWise As Boolean)
        Company(centuryOff, billWise)
        Assert.Equal(If(centuryOff, "dd/MM/yy", "dd/MM/yyyy"), oOPTION1.dtFormat)
        ' Both columns are stored as 1 in every run, yet both are expected to equal billWise, so
        ' they are expected to follow bill_wise_pay.
        Assert.Equal(billWise, oOPTION1.bill_pay_choose)
        Assert.Equal(billWise, oOPTION1.pur_BtoB)
        Assert.Equal("Acme Traders", oBASE1.Co_Nm)
        ' The period runs from open_dt 1/4/2025 to close_dt 31/3/2026, written as dd/MM/yy with
        ' two spaces on each side of "to". It stays the same whatever Century_Off is.
        Assert.Equal("01/04/25  to  31/03/26", oBASE1.cPeriod)
    End Sub

    <Fact>
    Sub NamedReportsOpenTheirFilesUnderTheCompanyTitles()
        Company()
        Dim files = New Dictionary(Of String, String) From {
            {"cust1", "rptCustByRut.rpt"}, {"vend1", "vend.rpt"}, {"vend2", "vend2.rpt"}, {"vend3", "vend3.rpt"},
            {"vend4", "vend4.rpt"}, {"sal1", "sal1.rpt"}, {"sal555", "sal555.rpt"}}
        LayReports(files.Values.ToArray())
        For Each named In files
            ' Drive runs the call and answers each window it opens in turn, with Report() taking
            ' the report window. Each file is checked against Shown(0), so Shown(0) must hold this
            ' pass's report and not the first pass's.
            Drive(Sub() Call New oREPORTS().doCREPORT(named.Key), Report())
            Assert.Equal(ServerReports & named.Value, Shown(0)("Report"))
            Assert.Equal("Acme Traders", Shown(0)("reportTitle"))
            Assert.Equal("1 Main Road", Shown(0)("reportTitle2"))
        Next
    End Sub

    <Fact>
    Sub MissingNamedReportFileOpensNothing()
        Company()
        ' LayReports is not called here, so vend2.rpt is absent and a message is shown in place of
        ' the report window.
        Drive(Sub() Call New oREPORTS().doCREPORT("vend2"), Message())
        Assert.Equal("Cannot find the report file: vend2.rpt", Shown(0)("Message"))
    End Sub

    ''' <summary>Also on a machine whose culture puts the month first.</summary>
    <Theory>
    <InlineData("en-GB")>
    <InlineData("en-US")>
    Sub DaySalesReportAsksForAPeriod(culture As String)
        Dim was = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(culture)
        Try
            ' The options object is made again after the culture switch, so it is built under that
            ' culture. The culture is put back in Finally, before any assertion can fail.
            oOPTION1 = New oOPTION
            Company()
            LayReports("day_sal.rpt")
            Drive(Sub() Call New oREPORTS().doCREPORT("day_sal"), Period(#1/5/2026#, #1/20/2026#), Report())
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = was
        End Try
        Assert.Equal(ServerReports & "day_sal.rpt", Shown(0)("Report"))
        ' Under both cultures the selection writes its dates as #yyyy/MM/dd# and the title as
        ' dd/MM/yyyy.
        Assert.Equal("({sales.s_date} >= #2026/01/05# AND {sales.s_date} <= #2026/01/20# )", Shown(0)("Selection").Trim())
        Assert.Equal("Period 05/01/2026 To 20/01/2026", Shown(0)("reportTitle3"))
    End Sub

    <Fact>
    Sub PeriodWithFromAfterToIsRefusedAndOneDayIsTaken()
        Company()
        LayReports("day_sal.rpt")
        ' The first period runs backwards, so a message is shown and the period dialog comes
        ' again. The one-day period, 7 to 7 January, is accepted. Its report is Shown(1) because
        ' the message is Shown(0).
        Drive(Sub() Call New oREPORTS().doCREPORT("day_sal"),
              Period(#1/20/2026#, #1/5/2026#), Message(), Period(#1/7/2026#, #1/7/2026#), Report())
        Assert.Contains("is larger than", Shown(0)("Message"))
        Assert.Equal("({sales.s_date} >= #2026/01/07# AND {sales.s_date} <= #2026/01/07# )", Shown(1)("Selection").Trim())
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Sub TrialBalanceIsDatedTheEarlierOfCloseDateAndToday(closesLater As Boolean)
        ' With closesLater the close date is a year ahead, so today is the earlier date and
        ' becomes the first parameter; otherwise 31/03/2026 is expected.
        Company(closeDt:=If(closesLater, Today.AddYears(1), #3/31/2026#))
        LayReports("Trialb.rpt")
        Drive(Sub() Call New oREPORTS().doCREPORT("tb"), Report())
        Dim r = Shown(0)
        Assert.Equal(ServerReports & "Trialb.rpt", r("Report"))
        Assert.Equal("TRIAL BALANCE", r("Title"))
        ' The selection keeps ledgers 000038 and 000039 out of the trial balance.
        Assert.Equal("{trialb.ledg_id} <> '000038' AND {trialb.ledg_id} <> '000039'", r("Selection").Trim())
        Assert.Equal({If(closesLater, Today.ToString("dd/MM/yyyy"), "31/03/2026"), "False", "False", "False", "False"},
                     {r("Parameter 0"), r("Parameter 1"), r("Parameter 2"), r("GroupTree"), r("GroupButton")})
    End Sub

    <Fact>
    Sub SalesLedgerOpensWithItsOpeningBalances()
        Company()
        LayReports("Ledg.rpt")
        Dim ledger = "INSERT INTO ledger (issue_dt, dr_parti, dr_amt, dr_side) VALUES (?, ?, ?, ?)"
        ' Only Sales rows dated before the 5 January start count as opening: the 100 debit of 2
        ' January and the 40 credit of 3 January. The 7 of 5 January falls inside the period, and
        ' Cash is another ledger.
        Sql(ledger, #1/2/2026#, "Sales", 100.0, True)
        Sql(ledger, #1/3/2026#, "Sales", 40.0, False)
        Sql(ledger, #1/5/2026#, "Sales", 7.0, True)
        Sql(ledger, #1/2/2026#, "Cash", 1000.0, True)
        ' This value is put in the list ahead of the call, yet Parameter 3 is expected to be
        ' absent, so the report gets only Ledger's own three values.
        oCRYSTAL1.aParamVALs.Add("from the arguments")
        Drive(Sub() Call New oREPORTS().Ledger(oREPORTS.LedgerType.General), Period(#1/5/2026#, #1/31/2026#), Report())
        Dim r = Shown(0)
        Assert.Equal(ServerReports & "Ledg.rpt", r("Report"))
        Assert.Equal("({ledger.issue_dt} >= #2026/01/05# AND {ledger.issue_dt} <= #2026/01/31# )  AND   {ledger.dr_parti}='Sales'", r("Selection").Trim())
        Assert.Equal({"JOURNAL PROPER", "100", "40"}, {r("Parameter 0"), r("Parameter 1"), r("Parameter 2")})
        Assert.False(r.ContainsKey("Parameter 3"))
    End Sub

    <Fact>
    Sub CustomerDataSetJoinsSalesLinesWithTheirItems()
        Sql("INSERT INTO sales (invoice_no, s_date, net) VALUES (2, ?, 30), (1, ?, 50)", #1/9/2026#, #1/8/2026#)
        Sql("INSERT INTO saltran (invoice_no, itemno, qty) VALUES (2, 'P1', 3), (1, 'P2', 5), (1, 'P1', 1), (1, 'GONE', 9)")
        Sql("INSERT INTO item (itemno, descript) VALUES ('P1', 'Pens'), ('P2', 'Paper')")
        ' The customer data set opens the fixed folder E:/HISABxp/DATA/001/. The database is
        ' copied to that path under Folder, and the working directory is set to Folder so that the
        ' path, read relative to it, lands on the copy. The working directory is restored in
        ' Finally.
        Dim written = Folder & "E:/HISABxp/DATA/001/"
        Directory.CreateDirectory(written)
        File.Copy(Folder & "hisab.db", written & "hisab.db")
        Dim cwd = Directory.GetCurrentDirectory()
        Directory.SetCurrentDirectory(Folder)
        Try
            Dim lines = oDataSetConfig.CustomerDataSet.Tables("saltran")
            ' The four saltran lines give three rows: the GONE line has no item and is dropped,
            ' and the rows come ordered by invoice_no.
            Assert.Equal({"1", "1", "2"}, lines.Rows.Cast(Of DataRow).Select(Function(l) l("invoice_no").ToString()))
            ' The two lines of invoice 1 have no fixed order between them, so their descriptions
            ' are compared sorted.
            Assert.Equal({"Pens", "Paper"}.OrderBy(Function(d) d), lines.Rows.Cast(Of DataRow).Take(2).Select(Function(l) l("descript").ToString()).OrderBy(Function(d) d))
            Assert.Equal("Pens", lines.Rows(2)("descript"))
        Finally
            Directory.SetCurrentDirectory(cwd)
        End Try
    End Sub
End Class
