''' <summary>The all-ledgers window (frmLEDGER) that "ledgerall" opens through oREPORTS.allLEDGERS.</summary>
Public Class LedgerWindowTests
    Inherits ProgramRun

    ''' <summary>
    ''' Seeds ledger rows for general names, for vendor V1 and customer C1 in both modes, parties
    ''' with differing balances, and stock rows for P1. Each opening total therefore has rows both
    ''' before and after a 5 January start.
    ''' </summary>
    Private Sub Company()
        Sql("INSERT INTO general (qty_dec) VALUES (2)")
        Sql("INSERT INTO system (open_dt, close_dt, co_nm, add1) VALUES (?, ?, 'Acme Traders', '1 Main Road')", #4/1/2025#, #3/31/2026#)
        Dim ledger = "INSERT INTO ledger (invoice_no, issue_dt, dr_parti, dr_amt, dr_side, ledg_mode, vendorid, customerid) VALUES (?, ?, ?, ?, ?, ?, ?, ?)"
        Sql(ledger, 5, #1/2/2026#, "Sales", 100.0, True, "", "", "")
        Sql(ledger, 6, #1/3/2026#, "Sales", 40.0, False, "", "", "")
        Sql(ledger, 2, #1/2/2026#, "Cash", 9.0, True, "", "", "")
        Sql(ledger, 1, #1/2/2026#, "Rent", 9.0, True, "", "", "")
        Sql(ledger, 1, #1/2/2026#, "", 60.0, True, "P", "V1", "")
        Sql(ledger, 1, #1/3/2026#, "", 25.0, False, "P", "V1", "")
        Sql(ledger, 1, #1/6/2026#, "", 5.0, True, "P", "V1", "")
        Sql(ledger, 1, #1/2/2026#, "", 999.0, True, "S", "V1", "")
        Sql(ledger, 1, #1/2/2026#, "", 70.0, True, "S", "", "C1")
        Sql(ledger, 1, #1/4/2026#, "", 30.0, False, "S", "", "C1")
        Sql(ledger, 1, #1/2/2026#, "", 888.0, True, "P", "", "C1")
        ' In this data only V1, V2 and V5 have a nonzero bill, retu_amt or open_bal, and only V3
        ' and V5 have a commonid.
        Sql("INSERT INTO vendor (vendorid, orgname, commonid, bill, retu_amt, open_bal) VALUES " &
            "('V1', 'Alpha Supplies', '', 10, 0, 0), ('V2', 'Beta Mills', '', 0, 5, 0), ('V3', 'Gamma Co', 'C1', 0, 0, 0), " &
            "('V4', 'Delta', '', 0, 0, 0), ('V5', 'Epsilon', 'X9', 0, 0, 3)")
        Sql("INSERT INTO customer (customerid, orgname, bill, received) VALUES ('C1', 'Zeta Stores', 20, 0), ('C2', 'Eta', 0, 0), ('C3', 'Theta', 0, 4)")
        Sql("INSERT INTO item (itemno, descript, iType, sale_unit) VALUES ('P1', 'Pens', 'F', 'BOX'), ('P2', 'Paper', 'R', 'REAM')")
        Sql("INSERT INTO itemtran (itemno) VALUES ('P1')")
        Sql("INSERT INTO itemledg (itemno, dt, ledg_mode, qty, westage) VALUES ('P1', ?, 2, 100, 0), ('P1', ?, 5, 20, 0), " &
            "('P1', ?, 3, 30, 0), ('P1', ?, 4, 0, 5), ('P1', ?, 2, 1000, 0)", #1/2/2026#, #1/3/2026#, #1/4/2026#, #1/4/2026#, #1/6/2026#)
        oOPTION1.Get_Options()
    End Sub

    ''' <summary>Each list's rows as "text|subitems", and the index of its selected row.</summary>
    Private Shared Function Rows(l As frmLEDGER) As String()
        ' Subitems are joined with "|" and rows with ", ". A trailing "*" marks a selected row.
        Return {l.lvGENERAL1, l.lvCREDITORS1, l.lvDEBTORS1, l.lvMARGE1, l.lvITEMS1}.Select(
            Function(lv) String.Join(", ", lv.Items.Cast(Of ListViewItem).Select(
                Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text)) &
                            If(i.Selected, "*", "")))).ToArray()
    End Function

    ''' <summary>Opens the window, lets show act on it, then closes it.</summary>
    Private Sub Ledgers(show As Action(Of frmLEDGER), ParamArray answers() As Func(Of Form, Boolean))
        ' The answers run in order: show acts on the ledger window, then the given answers follow,
        ' then a click on Close ends the window.
        Drive(Sub() Call New oREPORTS().allLEDGERS(),
              {Answer(Of frmLEDGER)(show)}.Concat(answers).Concat({Answer(Of frmLEDGER)(Sub(l) Click(l.btnCLOSE1))}).ToArray())
    End Sub

    <Fact>
    Sub ListsHoldThePartiesAndItemsWithActivity()
        Company()
        Dim seen As String() = Nothing
        Ledgers(Sub(l) seen = Rows(l))
        ' Each list selects its first row. Creditors are the vendors with a nonzero bill, retu_amt
        ' or open_bal. Debtors are chosen the same way from bill or received, so Eta, with all
        ' zeros, is left out. The merged list holds V3 and V5, whose commonid is set, even though
        ' V3 has no balance. Only P1 has an itemtran row, so Paper is absent. Rent is not listed
        ' although it has a ledger row.
        Assert.Equal({"Cash*, Sales", "Alpha Supplies|V1*, Beta Mills|V2, Epsilon|V5", "Theta|C3*, Zeta Stores|C1",
                      "Epsilon|V5*, Gamma Co|V3", "Pens|P1|F*"}, seen)
    End Sub

    <Fact>
    Sub EmptyTablesLeaveTheListsEmpty()
        oOPTION1.Get_Options()
        Dim seen As String() = Nothing
        Ledgers(Sub(l) seen = Rows(l))
        ' With no rows in any table, every list is empty.
        Assert.Equal({"", "", "", "", ""}, seen)
    End Sub

    <Theory>
    <InlineData(False, "Sales", "Sales")>
    <InlineData(True, "Owner's A/C", "Owner''s A/C")>
    Sub GeneralLedgerOfTheSelectedName(details As Boolean, name As String, quoted As String)
        Company()
        ' Cash sorts before both Sales and Owner's A/C, so Items(1) is the renamed ledger in
        ' either case.
        Sql("UPDATE ledger SET dr_parti = ? WHERE dr_parti = 'Sales'", name)
        LayReports("Ledg.rpt", "Ledger.rpt")
        Ledgers(Sub(l)
                    l.lvGENERAL1.Items(0).Selected = False
                    l.lvGENERAL1.Items(1).Selected = True
                    l.chkSHOW_DETAIL1.Checked = details
                    ' Enter on the list does what Show does.
                    If details Then
                        ' OnKeyPress is protected on Control, so it is reached through reflection.
                        ' It is queued with BeginInvoke rather than run inside this answer.
                        Dim onKeyPress = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        l.BeginInvoke(New MethodInvoker(Sub() onKeyPress.Invoke(l.lvGENERAL1, {New KeyPressEventArgs(Chr(13))})))
                    Else
                        Click(l.btnSHOW0)
                    End If
                End Sub, Period(#1/5/2026#, #1/31/2026#), Report())
        Dim r = Shown(0)
        Assert.Equal(ServerReports & If(details, "Ledger.rpt", "Ledg.rpt"), r("Report"))
        Assert.Equal(If(details, "JOURNAL PROPER", "JOURNAL PROPER (SUMMARY)"), r("Title"))
        Assert.Equal(details.ToString(), r("GroupTree"))
        ' The apostrophe in the name appears doubled inside the selection's quoted value.
        Assert.Equal("({ledger.issue_dt} >= #2026/01/05# AND {ledger.issue_dt} <= #2026/01/31# )  AND   {ledger.dr_parti}='" & quoted & "'", r("Selection").Trim())
        ' 100 and 40 are the renamed ledger's debit and credit dated before 5 January. The three
        ' titles come from the system row and from the period.
        Assert.Equal({name, "100", "40", "Acme Traders", "1 Main Road", "Period 05/01/2026 To 31/01/2026"},
                     {r("Parameter 0"), r("Parameter 1"), r("Parameter 2"), r("reportTitle"), r("reportTitle2"), r("reportTitle3")})
    End Sub

    ''' <summary>
    ''' Creditor V1 in mode P opens with the 60 debit of 2 January and the 25 credit of 3 January;
    ''' the 5 of 6 January falls in the period, and its mode S 999 is filtered out. Debtor C1, row 1
    ''' after Theta, opens with 70 and 30 in mode S, with its mode P 888 left out. Merged party V5
    ''' has no ledger rows, so its opening is 0 and 0.
    ''' </summary>
    <Theory>
    <InlineData(1, "lvCREDITORS1", "btnSHOW1", 0, "JOURNAL CREDITORS", "{ledger.vendorid}='V1' AND {ledger.ledg_mode}='P'", "Alpha Supplies [V1]", "60", "25")>
    <InlineData(2, "lvDEBTORS1", "btnSHOW2", 1, "JOURNAL DEBTORS", "{ledger.customerid}='C1' AND {ledger.ledg_mode}='S'", "Zeta Stores [C1]", "70", "30")>
    <InlineData(3, "lvMARGE1", "btnSHOW3", 0, "JOURNAL MERGED", "{ledger.vendorid}='V5' AND {ledger.ledg_mode}='S'", "Epsilon [V5]", "0", "0")>
    Sub PartyLedgerOfTheSelectedParty(tab As Integer, list As String, show As String, row As Integer, title As String, filter As String, party As String, debit As String, credit As String)
        Company()
        LayReports("Ledger.rpt")
        Ledgers(Sub(l)
                    l.TabControl1.SelectedIndex = tab
                    Dim lv = CType(l.Controls.Find(list, True)(0), ListView)
                    ' The selection is cleared first because each list arrives with its first row
                    ' already selected.
                    lv.SelectedItems.Clear()
                    lv.Items(row).Selected = True
                    Click(CType(l.Controls.Find(show, True)(0), Button))
                End Sub, Period(#1/5/2026#, #1/31/2026#), Report())
        Dim r = Shown(0)
        Assert.Equal(ServerReports & "Ledger.rpt", r("Report"))
        Assert.Equal(title, r("Title"))
        Assert.Equal("({ledger.issue_dt} >= #2026/01/05# AND {ledger.issue_dt} <= #2026/01/31# )  AND   " & filter, r("Selection").Trim())
        Assert.Equal({party, debit, credit}, {r("Parameter 0"), r("Parameter 1"), r("Parameter 2")})
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Sub StockLedgerOpensWithTheOpeningQuantity(fromOpenDate As Boolean)
        Company()
        LayReports("Itemledg.rpt")
        ' From the open date nothing comes before the period, so the opening quantity is 0. From 5
        ' January the four P1 rows of 2 to 4 January give 85, and the 1000 of 6 January is not
        ' counted.
        Dim from As Date = If(fromOpenDate, #4/1/2025#, #1/5/2026#)
        Ledgers(Sub(l)
                    l.TabControl1.SelectedIndex = 4
                    Click(l.btnSHOW4)
                End Sub, Period(from, #1/31/2026#), Report())
        Dim r = Shown(0)
        Assert.Equal(ServerReports & "Itemledg.rpt", r("Report"))
        Assert.Equal("STOCK LEDGER", r("Title"))
        Assert.EndsWith("# )  AND   {itemledg.itemno}='P1'", r("Selection"))
        ' Parameter 1 is the to-date, parameter 2 is qty_dec from general, and parameter 3 is P1's
        ' sale unit.
        Assert.Equal({"Pens [P1]", "31/01/2026", "2", "BOX", If(fromOpenDate, "0", "85")},
                     {r("Parameter 0"), r("Parameter 1"), r("Parameter 2"), r("Parameter 3"), r("Parameter 4")})
    End Sub

    <Fact>
    Sub ShowWithNothingSelectedAsksForASelection()
        oOPTION1.Get_Options()
        Dim answers As New List(Of Func(Of Form, Boolean))
        For tab As Integer = 0 To 4
            ' t copies tab so that each lambda keeps its own tab rather than the loop variable's
            ' final value.
            Dim t = tab
            answers.Add(Answer(Of frmLEDGER)(Sub(l)
                                                 l.TabControl1.SelectedIndex = t
                                                 Click({l.btnSHOW0, l.btnSHOW1, l.btnSHOW2, l.btnSHOW3, l.btnSHOW4}(t))
                                             End Sub))
            ' Each Show click with nothing selected is answered by one message, so clicks and
            ' messages alternate.
            answers.Add(Message())
        Next
        ' The opening answer does nothing; all the work is in the answers list.
        Ledgers(Sub(l)
                End Sub, answers.ToArray())
        Assert.Equal({"Select a ledger first", "Select a creditor first", "Select a debtor first", "Select a party first", "Select a product first"},
                     Shown.Select(Function(m) m("Message")))
    End Sub

    <Fact>
    Sub EscapeClosesTheWindow()
        oOPTION1.Get_Options()
        ' Only Escape is answered and no Close click is given, so the window must close on Escape
        ' for the run to end.
        Drive(Sub() Call New oREPORTS().allLEDGERS(), PressEscape())
    End Sub
End Class
