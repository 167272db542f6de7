''' <summary>
''' Drives the report screens: each public entry point resolves a report file through
''' oBASE1.getREPORT_PATH, fills the shared oCRYSTAL1 object with filter text, titles and positional
''' parameters, then opens a modal frmCRYSTAL_REPORT. Periods come from a modal frmPERIOD dialog,
''' and getPeriodFILTER also saves the chosen dates in the dt1 and dt2 fields, which doCREPORT later
''' reads for titles and opening balances. Opening balances are two SUM queries on the ledger table
''' through oDbase1, one per dr_side value, for rows dated before the period start. doCREPORT and
''' the General branch of curLEDG clear the parameter list before adding values, while runAnyREPORT
''' sets only the report name and leaves other oCRYSTAL1 settings as they were.
''' </summary>
Public Class oREPORTS
    ''' <summary>
    ''' Database access for the opening-balance SUM queries, built on oBASE1.DATA_PATH.
    ''' </summary>
    Private oDbase1 As oDBase = New oDBase(oBASE1.DATA_PATH, "")
    ''' <summary>
    ''' Period bounds written by getPeriodFILTER and read by doCREPORT for the period title and the
    ''' balance cut-off date.
    ''' </summary>
    Private dt1, dt2 As Date

    Enum LedgerType
        General = 0
        Creditors = 1
        Debtors = 2
        Merged = 3
        Stock = 4
    End Enum

    ''' <summary>
    ''' Asks for a period, then for the four account kinds calls curLEDG with General and the
    ''' account id "Sales", so all four produce the same report; Stock only shows the period dialog
    ''' and stops.
    ''' </summary>
    Public Sub Ledger(ByVal opt As LedgerType)
        Dim rFILTER As String, rDT1 As Date, rDT2 As Date
        Dim frm As frmPERIOD = New frmPERIOD

        With frm
            .periodSpanType = frmPERIOD.periodSpan.OpenToDefa
            .dtFIELD = "{ledger.issue_dt}"
            .ShowDialog()
            rFILTER = .filterFormula
            rDT1 = .dt1
            rDT2 = .dt2
            .Dispose()
        End With
        frm = Nothing

        Dim cID As String = ""

        cID = "Sales"

        Select Case opt
            Case LedgerType.General, LedgerType.Creditors, LedgerType.Debtors, LedgerType.Merged
                Call curLEDG(LedgerType.General, cID, rFILTER, rDT1, rDT2)
        End Select

    End Sub

    ''' <summary>
    ''' General maps to Ledg.rpt, the other three account kinds to Ledger.rpt and Stock to
    ''' Itemledg.rpt; a name that getREPORT_PATH cannot resolve ends the method with no message.
    ''' </summary>
    Private Sub curLEDG(ByVal opt As LedgerType, ByVal cID As String, ByVal filt As String, ByVal dt1 As Date, ByVal dt2 As Date)
        Dim rptFILE As String = "", filtTXT2 As String

        Select Case opt
            Case LedgerType.General, LedgerType.Creditors, LedgerType.Debtors, LedgerType.Merged
                If (opt = LedgerType.General) Then
                    rptFILE = "Ledg.rpt"
                Else : rptFILE = "Ledger.rpt"
                End If
            Case LedgerType.Stock
                rptFILE = "Itemledg.rpt"
        End Select

        rptFILE = oBASE1.getREPORT_PATH(rptFILE)
        If rptFILE = "" Then Exit Sub
        filtTXT2 = ""

        With oCRYSTAL1
            ' The period filter is joined to the account test with AND; with an empty period
            ' filter only the account test remains, e.g. filt "" and cID "Sales" give
            ' {ledger.dr_parti}='Sales'.
            .filterFormula = filt + _
             IIf(filt <> "", " AND ", "") + _
             "  {ledger.dr_parti}='" + cID + "'"
            .reportTitle3 = "Period " + Format(dt1, oOPTION1.dtFormat) + _
                           " To " + Format(dt2, oOPTION1.dtFormat)
            .myReportName = rptFILE
            ' filtTXT2 is still empty at this point, so the fourth title is blanked; the title
            ' text set further down reaches the report only as a parameter.
            .reportTitle4 = filtTXT2
        End With

        Dim frmREPORT As frmCRYSTAL_REPORT = New frmCRYSTAL_REPORT

        With frmREPORT
        End With

        Dim dbalCust As Double = 0.0, cbalCust As Double = 0.0
        ' General only: the debit and credit sums of dr_amt for the account before the period
        ' start, split by dr_side true and false; both results pass through oBASE1.NVL before
        ' being stored as Double.
        If opt = LedgerType.General Then
            dbalCust = oBASE1.NVL(oDbase1.getMeAvalue("SELECT SUM(dr_amt) FROM ledger" + _
             " WHERE " + oBASE1.getTFexp("dr_side", True) + _
             " AND dr_parti='" & cID & "' AND issue_dt< " & oBASE1.getDtFormatEXP(dt1, True)))
            cbalCust = oBASE1.NVL(oDbase1.getMeAvalue("SELECT SUM(dr_amt) FROM ledger" + _
             " WHERE " + oBASE1.getTFexp("dr_side", False) + _
             " AND dr_parti='" & cID & "' AND issue_dt< " & oBASE1.getDtFormatEXP(dt1, True)))

            With frmREPORT
                .Text = "JOURNAL PROPER"
                filtTXT2 = .Text
                ' Positional parameters: title text, debit opening, credit opening. Values left
                ' from the arguments are cleared first, so these bind in their places.
                oCRYSTAL1.aParamVALs.Clear()
                oCRYSTAL1.aParamVALs.Add(filtTXT2)
                oCRYSTAL1.aParamVALs.Add(dbalCust)
                oCRYSTAL1.aParamVALs.Add(cbalCust)
            End With
        End If
        ' Account kinds other than General open the viewer with whatever parameter values
        ' oCRYSTAL1 already holds.
        frmREPORT.ShowDialog()
        frmREPORT.Dispose()
    End Sub

    Public Sub allLEDGERS()
        Dim frm As frmLEDGER = New frmLEDGER
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the dialog's filter formula and, as a side effect, stores its dates in the class
    ''' fields dt1 and dt2, so callers needing those dates must call this first. On an exception the
    ''' result stays empty and the message shows only when oBASE1.z_user is set.
    ''' </summary>
    Private Function getPeriodFILTER(ByVal nPeriodTyp As frmPERIOD.periodSpan, ByVal dtFld As String) As String
        getPeriodFILTER = ""
        Dim frm As frmPERIOD
        Try
            frm = New frmPERIOD
            With frm
                .periodSpanType = nPeriodTyp
                .dtFIELD = dtFld
                .ShowDialog()
                getPeriodFILTER = .filterFormula
                dt1 = .dt1
                dt2 = .dt2
                .Dispose()
            End With
            frm = Nothing
        Catch ex As Exception
            If oBASE1.z_user Then MessageBox.Show(ex.Message, "oREPORTS.getPeriodFILTER()")
        End Try
    End Function

    Private Function getPeriodFILTER(ByVal dtFld As String) As String
        getPeriodFILTER = getPeriodFILTER(frmPERIOD.periodSpan.OpenToDefa, dtFld)
    End Function

    ''' <summary>
    ''' Default form: open-to-default period span on {ledger.issue_dt}.
    ''' </summary>
    Private Function getPeriodFILTER() As String
        getPeriodFILTER = getPeriodFILTER(frmPERIOD.periodSpan.OpenToDefa, "{ledger.issue_dt}")
    End Function

    ''' <summary>
    ''' Known codes map to fixed report files and any other text is used as the file name itself,
    ''' e.g. "tb" becomes TB and opens Trialb.rpt, while "my.rpt" is looked up as MY.RPT.
    ''' </summary>
    Public Sub doCREPORT(ByVal opt As String)
        opt = opt.ToUpper
        If opt = "" Then Exit Sub
        Dim rptFILE As String, wTITLE As String, viewOPT As String
        Dim rTITLE4 As String

        rptFILE = ""
        Select Case opt
            Case "CUST1" : rptFILE = "rptCustByRut.rpt"
            Case "VEND1" : rptFILE = "vend.rpt"
            Case "VEND2" : rptFILE = "vend2.rpt"
            Case "VEND3" : rptFILE = "vend3.rpt"
            Case "VEND4" : rptFILE = "vend4.rpt"
            Case "DEMO1_FULL" : rptFILE = "ledg.rpt"
            Case "DEMO2" : rptFILE = "sal1.rpt"

            Case "LEDGER_PROPER" : rptFILE = "ledg.rpt"
            Case "SAL1" : rptFILE = "sal1.rpt"
            Case "SAL555" : rptFILE = "sal555.rpt"
            Case "DAY_SAL" : rptFILE = "day_sal.rpt"
            Case "TB" : rptFILE = "Trialb.rpt"
            Case Else : rptFILE = opt
        End Select
        Dim rFNM As String = rptFILE
        rptFILE = oBASE1.getREPORT_PATH(rptFILE)
        If rptFILE = "" Then MessageBox.Show("Cannot find the report file: " + rFNM) : Exit Sub

        ' Parameters and view option are reset first; window title and fourth title are read back
        ' so they are written out unchanged unless a case below replaces them.
        With oCRYSTAL1 : .aParamVALs.Clear() : .viewOPT = "" : End With
        With oCRYSTAL1
            wTITLE = .winTITLE : rTITLE4 = .reportTitle4 : viewOPT = .viewOPT
        End With
        Dim filterTXT As String = ""

        Select Case opt
            Case "CUST1"
            Case "VEND1", "VEND2", "VEND3", "VEND4"
            Case "DEMO1_FULL"
                Dim cID As String
                cID = "Sales"
                Dim dbalCust As Double = 0.0, cbalCust As Double = 0.0
                ' DEMO1_FULL never opens the period dialog, so these sums use whatever dt1 the
                ' last getPeriodFILTER call on this instance left, or the Date default if none has
                ' run.
                dbalCust = oBASE1.NVL(oDbase1.getMeAvalue("SELECT SUM(dr_amt) FROM ledger" + _
                 " WHERE " + oBASE1.getTFexp("dr_side", True) + _
                 " AND dr_parti='" & cID & "' AND issue_dt< " & oBASE1.getDtFormatEXP(dt1, True)))
                cbalCust = oBASE1.NVL(oDbase1.getMeAvalue("SELECT SUM(dr_amt) FROM ledger" + _
                 " WHERE " + oBASE1.getTFexp("dr_side", False) + _
                 " AND dr_parti='" & cID & "' AND issue_dt< " & oBASE1.getDtFormatEXP(dt1, True)))

                With oCRYSTAL1
                    .aParamVALs.Add(cID)
                    .aParamVALs.Add(dbalCust)
                    .aParamVALs.Add(cbalCust)
                    viewOPT = "GroupTree+"
                End With
            Case "DEMO2"
                filterTXT = Me.getPeriodFILTER("{sales.s_date}")
                viewOPT = "GroupTree-"
            Case "LEDGER_PROPER"
                ' Must run before the sums below, since it sets the dt1 they use as their cut-off.
                filterTXT = Me.getPeriodFILTER
                Dim cID As String
                cID = "Sales"
                Dim dbalCust As Double = 0.0, cbalCust As Double = 0.0
                dbalCust = oBASE1.NVL(oDbase1.getMeAvalue("SELECT SUM(dr_amt) FROM ledger" + _
                 " WHERE " + oBASE1.getTFexp("dr_side", True) + _
                 " AND dr_parti='" & cID & "' AND issue_dt< " & oBASE1.getDtFormatEXP(dt1, True)))
                cbalCust = oBASE1.NVL(oDbase1.getMeAvalue("SELECT SUM(dr_amt) FROM ledger" + _
                 " WHERE " + oBASE1.getTFexp("dr_side", False) + _
                 " AND dr_parti='" & cID & "' AND issue_dt< " & oBASE1.getDtFormatEXP(dt1, True)))

                With oCRYSTAL1
                    .aParamVALs.Add(cID)
                    .aParamVALs.Add(dbalCust)
                    .aParamVALs.Add(cbalCust)
                    viewOPT = "GroupTree+"
                End With
            Case "SAL1"
                With oCRYSTAL1
                End With
            Case "DAY_SAL"
                filterTXT = Me.getPeriodFILTER("{sales.s_date}")
            Case "TB"
                Dim addWTH As Boolean, newPr As Boolean
                wTITLE = "TRIAL BALANCE"
                With oCRYSTAL1
                    .filterFormula = " {trialb.ledg_id} <> '000038' AND {trialb.ledg_id} <> '000039' "

                    addWTH = False : newPr = False
                    ' As-of date is the earlier of the closing date and now, formatted with
                    ' dtFormat; a closing date later than today therefore shows today's date.
                    .aParamVALs.Add(Format(IIf(oOPTION1.Close_dt < Now, oOPTION1.Close_dt, Now), oOPTION1.dtFormat))
                    .aParamVALs.Add(addWTH)
                    .aParamVALs.Add(newPr)
                End With
                viewOPT = "GrTree-,GrBtn-"
        End Select

        Dim frmREPORT As frmCRYSTAL_REPORT = New frmCRYSTAL_REPORT

        With frmREPORT
            .runMode = 0
            With oCRYSTAL1
                .myReportName = rptFILE
                .winTITLE = wTITLE
                .reportTitle4 = rTITLE4
                .viewOPT = viewOPT
                .reportTitle = oOPTION1.co_nm
                .reportTitle2 = oOPTION1.co_add1
                ' The period title uses dt1 and dt2, which are set only by a period dialog, hence
                ' the check on filterTXT.
                If filterTXT <> "" Then
                    .reportTitle3 = "Period " + Format(dt1, oOPTION1.dtFormat) + _
                           " To " + Format(dt2, oOPTION1.dtFormat)
                End If
                If filterTXT <> "" Then
                    ' This method never clears filterFormula, so the period filter is prefixed to
                    ' whatever formula oCRYSTAL1 still holds: filterTXT "A" with an existing "B"
                    ' gives "A AND B".
                    If .filterFormula <> "" Then
                        .filterFormula = filterTXT + _
                    IIf(filterTXT <> "", " AND ", "") + _
                    .filterFormula
                    Else : .filterFormula = filterTXT
                    End If
                End If
            End With
            oCRYSTAL1.setCrystalVIEWER(.CrystalReportViewer1)
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Returns True once the viewer dialog closes without an exception; False when the name is
    ''' empty, cannot be resolved, or the viewer throws.
    ''' </summary>
    Public Function runAnyREPORT(ByVal rpt As String, ByVal nRunMode As Integer) As Boolean
        rpt = rpt.ToUpper
        runAnyREPORT = False
        If rpt = "" Then Exit Function
        rpt = oBASE.JustFName(rpt)
        nRunMode = IIf(IsDBNull(nRunMode), 0, IIf(nRunMode = 0, 0, nRunMode))

        Dim rFNM As String = rpt
        rFNM = oBASE1.getREPORT_PATH(rFNM)
        ' With a positive run mode an unresolved name falls back to the bare file name instead of
        ' stopping, e.g. run mode 1 and MISSING.RPT still try MISSING.RPT.
        If nRunMode > 0 Then
            If rFNM = "" Then rFNM = rpt
        End If
        If rFNM = "" Then MessageBox.Show("Cannot find the report file: " + rpt) : Exit Function

        ' Only the report name is set here; filter, titles and parameters left in oCRYSTAL1 by
        ' earlier calls are kept.
        oCRYSTAL1.myReportName = rFNM
        Try
            Dim frmREPORT As frmCRYSTAL_REPORT = New frmCRYSTAL_REPORT
            With frmREPORT
                .runMode = nRunMode
                oCRYSTAL1.setCrystalVIEWER(.CrystalReportViewer1)
                .ShowDialog()
                .Dispose()
            End With
            runAnyREPORT = True
        Catch ex As Exception
            If oBASE1.z_user Then _
              MessageBox.Show(ex.Message + vbCr + "Your rpt file does not run properly.", "oREPORTS.runAnyREPORTS()")
        End Try
    End Function

    Public Function runAnyREPORT(ByVal rpt As String) As Boolean
        ' Run mode 0, so an unresolved file stops with a message.
        runAnyREPORT = runAnyREPORT(rpt, 0)
    End Function

End Class
