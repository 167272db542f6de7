' Main reads up to eight positional command-line arguments: an access code, a data path, a report
' name, tilde-separated titles, a filter formula, a view option, tilde-separated parameter values
' and a marker file name. It stores these in the shared module objects oBASE1 and oCRYSTAL1, which
' the report code then reads. If a report name was given, options are loaded, an empty .hrpt
' marker file is created in the data path, and the report is dispatched by name through oREPORTS.
' The marker file is deleted before Main returns 0 or -1.
Imports System.IO

Module Module1
    ''' <summary>
    ''' These module-level instances hold state for the whole run, so values set while parsing
    ''' arguments are visible to the report code without being passed to it.
    ''' </summary>
    Public oBASE1 As New oBASE
    Public oOPTION1 As New oOPTION
    Public oCRYSTAL1 As New oCRYSTAL
    Const cMY_TITLE = "Crystal Report Service for HISAB"
    Const cUSR_SECRET As String = "<user-secret>"
    Const cUSR_SECRET2 As String = "<master-secret>"
    Const hrpt_EXTN As String = "hrpt"
    Public Const ONE100TH As Double = 1.0 / 100.0
    Public Const FORMATperCNT As String = "#0.00"
    Public Const FORMATcAMT As String = "########0.00"
    Public Const FORMATgAMT As String = "##,##,##0.00"

    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~`
    'Main MUST return one or other of the following: SUCCESS(0) or FAIL (-1).
    Public Function Main(ByVal cmdArgs() As String) As Integer
        Dim k As Integer
        Dim nRETVAL As Integer = 0
        Dim cCurrArg As String = ""
        Dim cREPORT_F As String = ""
        Dim cBODYmesg As String = ""
        Dim cHRPT_F As String = ""
        Dim aParam As String()
        Dim aVal As String()
        Dim i, cnt As Integer
        Dim k1 As Integer
        Dim oReport As oREPORTS
        Dim fs As FileStream
        ' With no arguments, nRETVAL stays 0 and cREPORT_F stays empty, so no report runs and Main
        ' returns 0.
        If cmdArgs.Length > 0 Then
            ' cnt is the last index; arguments after index 7 fall through the Select and are
            ' ignored.
            cnt = UBound(cmdArgs)
            For k = 0 To cnt
                cCurrArg = cmdArgs(k).Trim
                Select Case k
                    Case 0
                        ' The master constant always passes. The other constant passes only when
                        ' z_user is true. Any other value shows a message, sets -1 and leaves the
                        ' loop before the report name is read, so no report runs.
                        If cCurrArg <> cUSR_SECRET2 Then
                            If oBASE1.z_user Then
                                If cCurrArg <> cUSR_SECRET Then nRETVAL = -1
                            Else
                                nRETVAL = -1
                            End If
                            If nRETVAL = -1 Then
                                MessageBox.Show("Sorry! Unauthorised use not permit." & Space(20), cMY_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                nRETVAL = -1
                                Exit For
                            End If
                        End If
                        ' cBODYmesg collects every argument, joined by CRLF, but Main never reads
                        ' it.
                        cBODYmesg = cBODYmesg & cCurrArg
                    Case 1
                        oBASE1.DATA_PATH = cCurrArg
                        cBODYmesg = cBODYmesg & vbCrLf & cCurrArg
                    Case 2
                        cREPORT_F = cCurrArg.ToLower.Trim
                        cBODYmesg = cBODYmesg & vbCrLf & cCurrArg
                    Case 3
                        With oCRYSTAL1
                            ' Titles are cleared first, so segments missing from this argument end
                            ' up empty.
                            .reportTitle = "" : .reportTitle2 = "" : .reportTitle3 = "" : .reportTitle4 = ""
                        End With
                        If cCurrArg <> "" Then
                            ' For example, "Sales~Jan~~North" gives winTITLE "Sales", reportTitle
                            ' "Jan", reportTitle2 "" and reportTitle3 "North". Segments after
                            ' index 4 are ignored, because the loop exits at i = 5.
                            aParam = cCurrArg.Split("~"c)
                            For i = 0 To UBound(aParam)
                                Select Case i
                                    Case 0
                                        oCRYSTAL1.winTITLE = aParam(i)
                                    Case 1
                                        oCRYSTAL1.reportTitle = aParam(i)
                                    Case 2
                                        oCRYSTAL1.reportTitle2 = aParam(i)
                                    Case 3
                                        oCRYSTAL1.reportTitle3 = aParam(i)
                                    Case 4
                                        oCRYSTAL1.reportTitle4 = aParam(i)
                                End Select
                                If i > 4 Then Exit For
                            Next
                        End If
                        If oCRYSTAL1.reportTitle = "" Then
                        End If
                        cBODYmesg = cBODYmesg & vbCrLf & cCurrArg
                    Case 4
                        oCRYSTAL1.filterFormula = ""
                        If cCurrArg <> "" Then oCRYSTAL1.filterFormula = cCurrArg
                        cBODYmesg = cBODYmesg & vbCrLf & cCurrArg
                    Case 5
                        oCRYSTAL1.viewOPT = ""
                        If cCurrArg <> "" Then oCRYSTAL1.viewOPT = cCurrArg
                        cBODYmesg = cBODYmesg & vbCrLf & cCurrArg
                    Case 6 'Param Values
                        ' Each tilde segment is added in order, empty ones included, so "a~~b"
                        ' gives three values.
                        If oCRYSTAL1.aParamVALs.Count > 0 Then oCRYSTAL1.aParamVALs.Clear()
                        If cCurrArg <> "" Then
                            aVal = cCurrArg.Split("~"c)
                            For k1 = 0 To UBound(aVal)
                                oCRYSTAL1.aParamVALs.Add(aVal(k1))
                            Next
                        End If
                        cBODYmesg = cBODYmesg & vbCrLf & cCurrArg
                    Case 7
                        If cCurrArg <> "" Then
                            ' ForceExt replaces any extension with hrpt, so "job.tmp" becomes
                            ' "job.hrpt". The result is then prefixed with the data path.
                            cHRPT_F = oBASE.ForceExt(cCurrArg.Trim, hrpt_EXTN)
                            cHRPT_F = oBASE1.DATA_PATH & cHRPT_F
                        End If
                        cBODYmesg = cBODYmesg & vbCrLf & cCurrArg
                End Select
            Next k
        End If
        If cREPORT_F <> "" Then
            oOPTION1.Get_Options()
            If cHRPT_F <> "" Then
                If Not File.Exists(cHRPT_F) Then
                    fs = File.Create(cHRPT_F)
                    fs.Close()
                End If
            End If

            oReport = New oREPORTS
            With oReport
                ' Some names are aliases. "customer01" and "cust1" both run cust1, "vend" runs
                ' vend4, and "ledgerall" and "ledgall" both run allLEDGERS. Only the Case Else
                ' branch can set -1.
                Select Case cREPORT_F.ToLower.Trim
                    Case "customer01".ToLower
                        .doCREPORT("cust1")
                    Case "vend".ToLower
                        .doCREPORT("vend4")
                    Case "cust1".ToLower
                        .doCREPORT("cust1")
                    Case "vend1".ToLower
                        .doCREPORT("vend1")
                    Case "vend2".ToLower
                        .doCREPORT("vend2")
                    Case "vend3".ToLower
                        .doCREPORT("vend3")
                    Case "vend4".ToLower
                        .doCREPORT("vend4")
                    Case "sal1".ToLower
                        .doCREPORT("sal1")
                    Case "sal555".ToLower
                        .doCREPORT("sal555")
                    Case "itemledg".ToLower
                        .runAnyREPORT("itemledg", 1)

                    Case "ledger1".ToLower
                        .Ledger(oREPORTS.LedgerType.General)

                    Case "ledgerall".ToLower, "ledgall".ToLower
                        .allLEDGERS()
                    Case "day_sal".ToLower
                        .doCREPORT("day_sal")
                    Case "tb".ToLower
                        .doCREPORT("tb")

                    Case Else
                        ' Any other name runs only if getREPORT_PATH finds a matching .rpt file. A
                        ' false result from runAnyREPORT makes Main return -1.
                        If oBASE1.getREPORT_PATH(cREPORT_F) <> "" Then
                            If Not .runAnyREPORT(cREPORT_F) Then nRETVAL = -1
                        Else
                            MessageBox.Show("Sorry! Pass me a valid report" & Space(20), cMY_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            nRETVAL = -1
                        End If
                End Select
            End With
        End If
        If cHRPT_F <> "" Then
            If File.Exists(cHRPT_F) Then File.Delete(cHRPT_F)
        End If
        Return nRETVAL
    End Function

End Module
