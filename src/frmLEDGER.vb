''' <summary>
''' Shows the party, account and stock ledgers in five lists filled from the database when the form
''' loads. Each list has a show button that asks for a period through frmPERIOD and then calls
''' curLEDG once for every selected entry. curLEDG picks a report file and works out opening figures
''' from rows dated before the period start. It then fills the shared oCRYSTAL1 settings and opens
''' frmCRYSTAL_REPORT modally. Before each curLEDG call, the handler stores the entry's display name
''' in cLEDGER_NM_v, because curLEDG reads it back through cLEDGER_NM for the report heading.
''' </summary>
Public Class frmLEDGER

    Dim oREPORTS1 As New oREPORTS
    ''' <summary>
    ''' A single database helper serves every list query and every opening-balance lookup on this
    ''' form.
    ''' </summary>
    Dim oDbase1 As New oDBase(oBASE1.DATA_PATH, "")

    Dim oBindingSource As New BindingSource
    Dim oDS As New DataSet
    Dim AccessFirstData As Boolean = True
    ''' <summary>
    ''' This late-bound reader is reused by each query in List_Load, and each reader is closed
    ''' before the next one is assigned.
    ''' </summary>
    Dim r1
    Private oOPT1 = oOPTION1
    ''' <summary>
    ''' Holds the display name of the entry being reported. It is overwritten for each selected
    ''' item, so it always matches the curLEDG call that follows.
    ''' </summary>
    Private cLEDGER_NM_v As String = ""


    ''' <summary>
    ''' Pressing Esc closes the form through CancelButton. If the gradient file is absent, a plain
    ''' dark grey background is used instead of failing.
    ''' </summary>
    Private Sub frmLEDGER_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = oBASE1.cIcon
        Application.EnableVisualStyles()

        ' The path is joined by plain concatenation, so cHISAB_HOME must end with a path separator
        ' for the image to be found.
        Dim BackImage As String = oBASE1.cHISAB_HOME & "graphics\MY_Images\gradient65-a.gif"

        If System.IO.File.Exists(BackImage) Then
            Me.BackgroundImage = Image.FromFile(BackImage)
        Else
            Me.BackColor = Color.DarkGray
        End If
        Me.CancelButton = btnCLOSE1
        List_Load()
    End Sub

    ''' <summary>
    ''' Runs five queries in turn, one list each, and selects the first row so a show button works
    ''' without a click. A query with no rows leaves its list empty and unselected, and its show
    ''' button then reports that nothing is selected.
    ''' </summary>
    Private Sub List_Load()
        lvCREDITORS1.Items.Clear()

        ' Only vendors with a positive bill, payment, return or opening balance are listed.
        ' Vendors with no activity are left out.
        Dim cSql As String = "SELECT orgname,vendorid FROM vendor " & _
                                          " WHERE bill>0.00 OR pay>0.00 OR retu_amt>0.00 OR open_bal>0.00 " & _
                                          " ORDER BY orgname "
        r1 = oDbase1.newDatReader(cSql)
        If r1.HasRows Then

            Dim i1 As New ListViewItem
            While r1.read
                i1 = New ListViewItem
                i1.Text = r1("orgname")
                ' Subitem 1 carries vendorid, which btnSHOW1 passes to curLEDG as the creditor id.
                i1.SubItems.Add(r1("vendorid"))
                lvCREDITORS1.Items.Add(i1)
            End While
            lvCREDITORS1.Items(0).Selected = True
        End If
        r1.close()

        ' General ledgers are the distinct dr_parti names on rows whose invoice_no is not 1. The
        ' name itself is also the id used in the report filter.
        r1 = oDbase1.newDatReader("SELECT DISTINCT dr_parti FROM ledger WHERE invoice_no <> 1 ORDER BY dr_parti ")
        If r1.HasRows Then
            While r1.read
                lvGENERAL1.Items.Add(r1("dr_parti").ToString)
            End While
            lvGENERAL1.Items(0).Selected = True
        End If
        r1.close()

        Dim i As Integer
        r1 = oDbase1.newDatReader("SELECT orgname,customerid FROM customer " & _
                                          " WHERE bill>0.00 OR received>0.00 OR open_bal>0.00 " & _
                                          " ORDER BY orgname")
        ' i counts rows added, so Items(i) is the item just added. This holds only while the list
        ' started empty.
        i = 0
        If r1.HasRows Then
            While r1.read
                lvDEBTORS1.Items.Add(r1("orgname").ToString)
                lvDEBTORS1.Items(i).SubItems.Add(r1("customerid").ToString)
                i = i + 1
            End While
            lvDEBTORS1.Items(0).Selected = True
        End If
        r1.close()

        ' A party appears in the merged list when it is an active vendor with a non-empty
        ' commonid, or when its commonid matches an active customer. Subitem 1 holds the vendorid.
        r1 = oDbase1.newDatReader("SELECT orgname,vendorid FROM vendor WHERE ((bill>0.00 OR pay>0.00 OR open_bal>0.00) AND commonid<>'') " & _
                                    " OR commonid IN (SELECT customerid FROM customer WHERE (bill>0.00 OR received>0.00 OR open_bal>0.00)) " & _
                                    " ORDER BY orgname")
        i = 0
        If r1.HasRows Then
            While r1.read
                lvMARGE1.Items.Add(r1("orgname").ToString)
                lvMARGE1.Items(i).SubItems.Add(r1("vendorid").ToString)
                i = i + 1
            End While
            lvMARGE1.Items(0).Selected = True
        End If
        r1.close()

        ' Only items that have at least one itemtran row are listed. Subitems 1 and 2 hold itemno
        ' and iType, and btnSHOW4 reads itemno from subitem 1.
        r1 = oDbase1.newDatReader("SELECT descript,itemno,iType FROM [item] WHERE itemno IN (SELECT DISTINCT itemno FROM itemtran) " & _
                                    " ORDER BY descript")
        i = 0
        If r1.HasRows Then
            While r1.read
                lvITEMS1.Items.Add(r1("descript").ToString)
                lvITEMS1.Items(i).SubItems.Add(r1("itemno").ToString)
                lvITEMS1.Items(i).SubItems.Add(r1("iType").ToString)
                i = i + 1
            End While
            lvITEMS1.Items(0).Selected = True
        End If
        r1.close()
    End Sub

    Private Sub btnCLOSE1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCLOSE1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' All selected general ledgers share one period, and each gets its own report. The reports
    ''' open one after another.
    ''' </summary>
    Private Sub btnSHOW0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSHOW0.Click
        If lvGENERAL1.SelectedItems.Count > 0 Then
            Dim showInDetails As Boolean = chkSHOW_DETAIL1.Checked
            Dim fPERIOD As New frmPERIOD
            fPERIOD.periodSpanType = frmPERIOD.periodSpan.OpenToDefa
            fPERIOD.dtFIELD = "{ledger.issue_dt}"
            fPERIOD.ShowDialog()
            Dim cFilter As String = fPERIOD.filterFormula
            Dim dt1 As Date = fPERIOD.dt1
            Dim dt2 As Date = fPERIOD.dt2
            ' The filter and dates are copied into locals before Dispose, so they stay usable
            ' after the dialog is gone.
            fPERIOD.Dispose()

            Dim Item1 As ListViewItem
            Dim cLEDGER As String = ""
            For Each Item1 In lvGENERAL1.SelectedItems
                ' For general ledgers the trimmed name is both the display name and the id passed
                ' to curLEDG.
                cLEDGER = Item1.SubItems.Item(0).Text.Trim
                cLEDGER_NM_v = cLEDGER
                curLEDG(oREPORTS.LedgerType.General, cLEDGER, cFilter, dt1, dt2)
            Next
        Else
            MessageBox.Show("Select a ledger first")
        End If
    End Sub
    ''' <summary>
    ''' Builds and shows one ledger report. The steps are: resolve the report file, set the shared
    ''' titles, compute opening figures and filter per ledger type, then show the viewer modally.
    ''' </summary>
    Private Sub curLEDG(ByVal opt As oREPORTS.LedgerType, ByVal cID As String, ByVal filt As String, ByVal dt1 As Date, ByVal dt2 As Date)
        Dim mrptnm As String = ""
        Select Case opt
            Case oREPORTS.LedgerType.General, oREPORTS.LedgerType.Creditors, oREPORTS.LedgerType.Debtors, oREPORTS.LedgerType.Merged
                ' Only an unchecked detail box on a general ledger picks the summary report
                ' Ledg.rpt. A checked general ledger, and every creditor, debtor or merged ledger,
                ' uses Ledger.rpt.
                If opt = oREPORTS.LedgerType.General And Not chkSHOW_DETAIL1.Checked Then
                    mrptnm = "Ledg.rpt"
                Else
                    mrptnm = "Ledger.rpt"
                End If
            Case oREPORTS.LedgerType.Stock
                mrptnm = "Itemledg.rpt"
        End Select

        mrptnm = oBASE1.getREPORT_PATH(mrptnm)

        ' An empty resolved path ends the call before oCRYSTAL1 or the viewer is touched, so no
        ' report appears.
        If mrptnm = "" Then
            Exit Sub
        End If
        ' The viewer is created before the per-type settings so the summary branch can turn its
        ' group tree off.
        Dim frmREPORT As New frmCRYSTAL_REPORT

        With oCRYSTAL1
            ' aParamVALs is only ever appended to. Without this Clear, the second selected entry
            ' would also carry the first entry's parameters.
            .aParamVALs.Clear()

            .viewOPT = ""

            ' The third title line shows the chosen period, with both dates formatted by
            ' oOPTION1.dtFormat.
            .reportTitle3 = "Period " & Format(dt1, oOPTION1.dtFormat) & _
                            " To " & Format(dt2, oOPTION1.dtFormat)

            .myReportName = mrptnm

            .reportTitle = oOPTION1.co_nm
            .reportTitle2 = oOPTION1.co_add1

        End With
        ' Both figures start at 0.0. The merged branch never sets them, so merged reports always
        ' receive zero opening figures.
        Dim ob_bal As Double = 0.0, ob_bal_form As Double = 0.0
        Select Case opt
            Case oREPORTS.LedgerType.General  ' == = ==
                ' Sums dr_amt of this ledger's dr_side-true rows dated strictly before dt1, so an
                ' entry dated dt1 falls inside the report, not the opening figure. NVL covers the
                ' case where there are no earlier rows. Replace doubles apostrophes, so O'Neil is
                ' sent as O''Neil.
                ob_bal = oBASE1.NVL(oDbase1.getMeAvalue("SELECT SUM(dr_amt) FROM ledger" & _
                                        " WHERE " & oBASE1.getTFexp("dr_side", True) & " AND dr_parti='" & Replace(cID, "'", "''") & "' AND issue_dt< " & _
                                        oBASE1.getDtFormatEXP(dt1, True)))

                ' This is the same sum for rows whose dr_side is false. The report gets both sides
                ' separately.
                ob_bal_form = oBASE1.NVL(oDbase1.getMeAvalue("SELECT SUM(dr_amt) FROM ledger" & _
                                      " WHERE " & oBASE1.getTFexp("dr_side", False) & " AND dr_parti='" & Replace(cID, "'", "''") & "' AND issue_dt< " & _
                                      oBASE1.getDtFormatEXP(dt1, True)))

                With oCRYSTAL1
                    ' " AND " is added only when the period filter is non-empty. With an empty
                    ' filt, the formula is just the dr_parti test.
                    .filterFormula = filt & IIf(filt <> "", " AND ", "") & _
                                               "  {ledger.dr_parti}='" & Replace(cID, "'", "''") & "'"
                    ' The report reads the parameters in the order they are added: ledger name,
                    ' first opening sum, second opening sum.
                    .aParamVALs.Add(cID)
                    .aParamVALs.Add(ob_bal)
                    .aParamVALs.Add(ob_bal_form)
                End With
                If chkSHOW_DETAIL1.Checked Then
                    oCRYSTAL1.winTITLE = "JOURNAL PROPER"
                Else
                    oCRYSTAL1.winTITLE = "JOURNAL PROPER (SUMMARY)"
                    With frmREPORT
                        ' The summary report is shown without its group tree. The detailed report
                        ' keeps the viewer's default.
                        frmREPORT.CrystalReportViewer1.DisplayGroupTree = False
                    End With
                End If
            Case oREPORTS.LedgerType.Creditors ' == = == = == = == =
                ' Creditor opening sums count only ledg_mode 'P' rows for this vendorid. The
                ' report filter below applies the same restriction.
                ob_bal = oBASE1.NVL(oDbase1.getMeAvalue("SELECT SUM(dr_amt) FROM ledger" & _
                                        " WHERE ledg_mode='P' AND " & oBASE1.getTFexp("dr_side", True) & " AND vendorid='" & Replace(cID, "'", "''") & "' AND issue_dt< " & _
                                        oBASE1.getDtFormatEXP(dt1, True)))

                ob_bal_form = oBASE1.NVL(oDbase1.getMeAvalue("SELECT SUM(dr_amt) FROM ledger" & _
                                      " WHERE " & oBASE1.getTFexp("dr_side", False) & " AND ledg_mode='P' AND vendorid='" & Replace(cID, "'", "''") & "' AND issue_dt< " & _
                                      oBASE1.getDtFormatEXP(dt1, True)))

                oCRYSTAL1.winTITLE = "JOURNAL CREDITORS"
                With frmREPORT
                    With oCRYSTAL1
                        .filterFormula = filt & IIf(filt <> "", " AND ", "") & _
                                                   "  {ledger.vendorid}='" & Replace(cID, "'", "''") & "' AND " & _
                                                   "{ledger.ledg_mode}='P'"
                        ' The first parameter joins the handler-set name with the id, for example
                        ' "Stores [V01]".
                        .aParamVALs.Add(cLEDGER_NM & " [" & cID & "]")
                        .aParamVALs.Add(ob_bal)
                        .aParamVALs.Add(ob_bal_form)
                    End With
                End With
            Case oREPORTS.LedgerType.Debtors ' == = == = == = == = 
                ' Debtor figures use ledg_mode 'S' rows matched on customerid, mirroring the
                ' creditor branch.
                ob_bal = oBASE1.NVL(oDbase1.getMeAvalue("SELECT SUM(dr_amt) FROM ledger" & _
                                        " WHERE ledg_mode='S' AND " & oBASE1.getTFexp("dr_side", True) & " AND customerid='" & Replace(cID, "'", "''") & "' AND issue_dt< " & _
                                        oBASE1.getDtFormatEXP(dt1, True)))

                ob_bal_form = oBASE1.NVL(oDbase1.getMeAvalue("SELECT SUM(dr_amt) FROM ledger" & _
                                      " WHERE " & oBASE1.getTFexp("dr_side", False) & " AND ledg_mode='S' AND customerid='" & Replace(cID, "'", "''") & "' AND issue_dt< " & _
                                      oBASE1.getDtFormatEXP(dt1, True)))

                oCRYSTAL1.winTITLE = "JOURNAL DEBTORS"
                With frmREPORT
                    With oCRYSTAL1
                        .filterFormula = filt & IIf(filt <> "", " AND ", "") & _
                                                    "  {ledger.customerid}='" & Replace(cID, "'", "''") & "' AND " & _
                                                    "{ledger.ledg_mode}='S'"
                        .aParamVALs.Add(cLEDGER_NM & " [" & cID & "]")
                        .aParamVALs.Add(ob_bal)
                        .aParamVALs.Add(ob_bal_form)
                    End With
                End With
            Case oREPORTS.LedgerType.Merged ' == = == = == = == = == = == = == =
                oCRYSTAL1.winTITLE = "JOURNAL MERGED"
                With frmREPORT
                    With oCRYSTAL1
                        ' The merged filter matches vendorid together with ledg_mode 'S'.
                        .filterFormula = filt & IIf(filt <> "", " AND ", "") & _
                                                   "  {ledger.vendorid}='" & Replace(cID, "'", "''") & "' AND " & _
                                                   "{ledger.ledg_mode}='S'"

                        .aParamVALs.Add(cLEDGER_NM & " [" & cID & "]")
                        .aParamVALs.Add(ob_bal)
                        .aParamVALs.Add(ob_bal_form)
                    End With
                End With
            Case oREPORTS.LedgerType.Stock
                Dim cITEM_UNIT As String = ""

                ' The item's sale unit is passed to the report as a parameter.
                cITEM_UNIT = CStr(oDbase1.getMeAvalue("SELECT sale_unit FROM item WHERE itemno='" & Replace(cID, "'", "''") & "' "))
                Dim ob_Qty As Double = 0.0
                ' An opening quantity is computed only for periods starting after
                ' oOPTION1.Open_dt. Otherwise it stays 0.0.
                If dt1 > oOPTION1.Open_dt Then
                    ' For each itemledg row before dt1, modes 2 and 5 add qty, mode 3 subtracts
                    ' qty, and any positive westage is subtracted. For example, a mode 2 row of 10
                    ' plus a mode 3 row of 4 with westage 1 gives 10 − 4 − 1 = 5.
                    ob_Qty = oBASE1.NVL(oDbase1.getMeAvalue("SELECT SUM(IIf(ledg_mode = 2, qty, 0.0) + " & _
                                               "IIf(ledg_mode = 5, qty, 0.0) - " & _
                                               "IIF(ledg_mode=3,qty,0.0) - " & _
                                               "IIF(westage>0.00,westage,0.0)) FROM itemledg " & _
                                               "WHERE itemno='" & Replace(cID, "'", "''") & "' AND dt < " & _
                                                oBASE1.getDtFormatEXP(dt1, True)))
                End If
                oCRYSTAL1.winTITLE = "STOCK LEDGER"
                With frmREPORT
                    With oCRYSTAL1
                        .filterFormula = filt & IIf(filt <> "", " AND ", "") & _
                                                   "  {itemledg.itemno}='" & Replace(cID, "'", "''") & "'"
                        .aParamVALs.Add(cLEDGER_NM & " [" & cID & "]")
                        ' Stock parameters go in this order: name with id, formatted end date,
                        ' quantity decimal count, unit, opening quantity.
                        .aParamVALs.Add(Format(dt2, oOPTION1.dtFormat))
                        .aParamVALs.Add(oOPTION1.qtyDecCount)
                        .aParamVALs.Add(cITEM_UNIT)
                        .aParamVALs.Add(ob_Qty)
                    End With
                End With
        End Select
        ' The viewer is modal, so each selected entry's report must close before the next one
        ' opens.
        frmREPORT.ShowDialog()
        frmREPORT.Dispose()

    End Sub


    ''' <summary>
    ''' Creditor reports use the vendorid from subitem 1 as the id and the organisation name as the
    ''' display name.
    ''' </summary>
    Private Sub btnSHOW1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSHOW1.Click
        If lvCREDITORS1.Focused Then
        End If
        If lvCREDITORS1.SelectedItems.Count > 0 Then
            Dim fPERIOD As New frmPERIOD
            fPERIOD.periodSpanType = frmPERIOD.periodSpan.OpenToDefa
            fPERIOD.dtFIELD = "{ledger.issue_dt}"
            fPERIOD.ShowDialog()
            Dim cFilter As String = fPERIOD.filterFormula
            Dim dt1 As Date = fPERIOD.dt1
            Dim dt2 As Date = fPERIOD.dt2
            fPERIOD.Dispose()

            Dim Item1 As ListViewItem
            Dim cLEDGER As String
            Dim cCreditor As String = ""
            For Each Item1 In lvCREDITORS1.SelectedItems
                cLEDGER = Item1.SubItems.Item(0).Text.Trim
                cLEDGER_NM_v = cLEDGER
                cCreditor = Item1.SubItems.Item(1).Text.Trim
                curLEDG(oREPORTS.LedgerType.Creditors, cCreditor, cFilter, dt1, dt2)
            Next
        Else
            MessageBox.Show("Select a creditor first")
        End If

    End Sub
   
    ''' <summary>
    ''' Works like the creditor handler, with a titled period dialog. The customerid from subitem 1
    ''' becomes the debtor id.
    ''' </summary>
    Private Sub btnSHOW2_Click( _
    ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnSHOW2.Click

        If lvDEBTORS1.Focused Then
        End If
        If lvDEBTORS1.SelectedItems.Count > 0 Then
            Dim fPERIOD As New frmPERIOD
            fPERIOD.periodSpanType = frmPERIOD.periodSpan.OpenToDefa
            fPERIOD.dtFIELD = "{ledger.issue_dt}"
            fPERIOD.Text = "Period of Ledgers: Debtors"
            fPERIOD.ShowDialog()
            Dim cFilter As String = fPERIOD.filterFormula
            Dim dt1 As Date = fPERIOD.dt1
            Dim dt2 As Date = fPERIOD.dt2
            fPERIOD.Dispose()

            Dim Item1 As ListViewItem
            Dim cLEDGER As String
            Dim cDebtor As String = ""
            For Each Item1 In lvDEBTORS1.SelectedItems
                cLEDGER = Item1.SubItems.Item(0).Text.Trim
                cLEDGER_NM_v = cLEDGER
                cDebtor = Item1.SubItems.Item(1).Text.Trim
                curLEDG(oREPORTS.LedgerType.Debtors, cDebtor, cFilter, dt1, dt2)
            Next
        Else
            MessageBox.Show("Select a debtor first")
        End If
    End Sub

    ''' <summary>
    ''' For merged parties the display name goes straight into the field, and the vendorid from
    ''' subitem 1 is the id.
    ''' </summary>
    Private Sub btnSHOW3_Click( _
    ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnSHOW3.Click

        If lvMARGE1.SelectedItems.Count > 0 Then
            Dim fPERIOD As New frmPERIOD
            fPERIOD.periodSpanType = frmPERIOD.periodSpan.OpenToDefa
            fPERIOD.dtFIELD = "{ledger.issue_dt}"
            fPERIOD.ShowDialog()
            Dim cFilter As String = fPERIOD.filterFormula
            Dim dt1 As Date = fPERIOD.dt1
            Dim dt2 As Date = fPERIOD.dt2
            fPERIOD.Dispose()

            Dim Item1 As ListViewItem
            Dim cCreditor As String = ""
            For Each Item1 In lvMARGE1.SelectedItems
                cLEDGER_NM_v = Item1.SubItems.Item(0).Text.Trim
                cCreditor = Item1.SubItems.Item(1).Text.Trim
                curLEDG(oREPORTS.LedgerType.Merged, cCreditor, cFilter, dt1, dt2)
            Next
        Else
            MessageBox.Show("Select a party first")
        End If
    End Sub

    ''' <summary>
    ''' The stock period filters on {itemledg.dt}, because the stock report's data and its item
    ''' filter come from itemledg rather than ledger.
    ''' </summary>
    Private Sub btnSHOW4_Click( _
    ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnSHOW4.Click

        If lvITEMS1.Focused Then
        End If
        If lvITEMS1.SelectedItems.Count > 0 Then
            Dim fPERIOD As New frmPERIOD
            Dim cFilter As String
            Dim dt1 As Date
            Dim dt2 As Date
            With fPERIOD
                .periodSpanType = frmPERIOD.periodSpan.OpenToDefa
                .dtFIELD = "{itemledg.dt}"
                .Text = "Period of Ledgers: Stock"
                .ShowDialog()
                ' Values are read while the dialog still exists. Dispose is the last call inside
                ' the With block.
                cFilter = fPERIOD.filterFormula
                dt1 = .dt1
                dt2 = .dt2
                .Dispose()
            End With
            Dim Item1 As ListViewItem
            Dim cLEDGER As String
            Dim cITEMNO As String = ""
            For Each Item1 In lvITEMS1.SelectedItems
                cLEDGER = Item1.SubItems.Item(0).Text.Trim
                cLEDGER_NM_v = cLEDGER
                cITEMNO = Item1.SubItems.Item(1).Text.Trim
                curLEDG(oREPORTS.LedgerType.Stock, cITEMNO, cFilter, dt1, dt2)
            Next
        Else
            MessageBox.Show("Select a product first")
        End If
    End Sub

   
    ''' <summary>
    ''' A double-click runs the same path as the show button, including the period dialog.
    ''' </summary>
    Private Sub lvGENERAL1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvGENERAL1.DoubleClick
        btnSHOW0.PerformClick()
    End Sub

    Private Sub lvGENERAL1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lvGENERAL1.KeyPress
        ' ControlChars.Cr is Enter, which opens the report just like a double click.
        If e.KeyChar = ControlChars.Cr Then
            btnSHOW0.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Double-click and Enter on the creditor list both route to btnSHOW1.
    ''' </summary>
    Private Sub lvCREDITORS1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvCREDITORS1.DoubleClick
        btnSHOW1.PerformClick()
    End Sub

    Private Sub lvCREDITORS1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lvCREDITORS1.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            btnSHOW1.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Double-click and Enter on the debtor list both route to btnSHOW2.
    ''' </summary>
    Private Sub lvDEBTORS1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDEBTORS1.DoubleClick
        btnSHOW2.PerformClick()
    End Sub

    Private Sub lvDEBTORS1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lvDEBTORS1.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            btnSHOW2.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Double-click and Enter on the item list both route to btnSHOW4.
    ''' </summary>
    Private Sub lvITEMS1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvITEMS1.DoubleClick
        btnSHOW4.PerformClick()
    End Sub

    Private Sub lvITEMS1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lvITEMS1.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            btnSHOW4.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' curLEDG reads this property for the first report parameter. It returns the name stored by
    ''' the most recent show handler.
    ''' </summary>
    Public ReadOnly Property cLEDGER_NM() As String
        Get
            Return cLEDGER_NM_v
        End Get
    End Property
End Class
