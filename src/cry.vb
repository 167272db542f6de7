' Holds report settings for a Crystal Reports viewer and turns a comma-separated option string
' into viewer settings. Callers fill the properties, then pass a CrystalReportViewer to
' setCrystalVIEWER, which reads viewOPT and changes that viewer in place. Escape-key closing is
' not a viewer setting, so setCrystalVIEWER records it in a field that the read-only EscCLOSE
' property exposes. Read EscCLOSE only after that call.
Imports System.Windows.Forms 

Public Class oCRYSTAL
    ''' <summary>
    ''' The members' ordinal values, 0 to 6, line up with the aOPT slot indexes used in
    ''' setCrystalVIEWER.
    ''' </summary>
    Private Enum enuVIEW
        DisplayGroupTree
        DisplayStatusBar
        ShowExportButton
        ShowPrintButton
        ShowPageN
        EscClose
        ShowGroupButton
    End Enum
    ''' <summary>
    ''' Default window caption, which callers may replace through winTITLE.
    ''' </summary>
    Private winTITLE_v As String = "Crystal Report Service for HISAB"
    Private viewOPT_v As String = ""
    Private myReportName_v As String = ""
    Private filterFormula_v As String = ""
    Private reportTitle_v As String = ""
    Private reportTitle2_v As String = ""
    Private reportTitle3_v As String = ""
    Private reportTitle4_v As String = ""
    ''' <summary>
    ''' Created with the object, so aParamVALs does not return Nothing unless a caller assigns
    ''' Nothing.
    ''' </summary>
    Private aParamVALs_v As New ArrayList()
    ''' <summary>
    ''' Starts True, so escape-key closing stays on unless an "escclose-" token is parsed.
    ''' </summary>
    Private EscCLOSE_v As Boolean = True

    Public Property winTITLE() As String
        Get
            Return winTITLE_v
        End Get

        Set(ByVal Value As String)
            winTITLE_v = Value
        End Set
    End Property

    Public Property viewOPT() As String
        Get
            Return viewOPT_v
        End Get

        Set(ByVal Value As String)
            viewOPT_v = Value
        End Set
    End Property

    Public Property myReportName() As String
        Get
            Return myReportName_v
        End Get

        Set(ByVal Value As String)
            myReportName_v = Value
        End Set
    End Property

    Public Property filterFormula() As String
        Get
            Return filterFormula_v
        End Get

        Set(ByVal Value As String)
            filterFormula_v = Value
        End Set
    End Property

    Public Property reportTitle() As String
        Get
            Return reportTitle_v
        End Get

        Set(ByVal Value As String)
            reportTitle_v = Value
        End Set
    End Property

    Public Property reportTitle2() As String
        Get
            Return reportTitle2_v
        End Get

        Set(ByVal Value As String)
            reportTitle2_v = Value
        End Set
    End Property

    Public Property reportTitle3() As String
        Get
            Return reportTitle3_v
        End Get

        Set(ByVal Value As String)
            reportTitle3_v = Value
        End Set
    End Property

    Public Property reportTitle4() As String
        Get
            Return reportTitle4_v
        End Get

        Set(ByVal Value As String)
            reportTitle4_v = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands out the stored list itself, so callers can add values to it directly; the
    ''' setter swaps in a different list.
    ''' </summary>
    Public Property aParamVALs() As ArrayList
        Get
            Return aParamVALs_v
        End Get

        Set(ByVal Value As ArrayList)
            aParamVALs_v = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only because only setCrystalVIEWER changes the value, from the viewOPT tokens.
    ''' </summary>
    Public ReadOnly Property EscCLOSE() As Boolean
        Get
            Return EscCLOSE_v
        End Get
    End Property

    ''' <summary>
    ''' Each comma-separated token in viewOPT is lowercased and trimmed, and unrecognised tokens are
    ''' ignored. For each option only the first matching token counts: with viewOPT "grtree-,
    ''' GrTree+" the group tree is hidden and the later token is skipped. Options not mentioned keep
    ''' whatever the viewer already had.
    ''' </summary>
    Public Sub setCrystalVIEWER(ByRef oCV As CrystalDecisions.Windows.Forms.CrystalReportViewer)

        ' With no option string the viewer is left untouched and EscCLOSE keeps its current value.
        If viewOPT = "" Then Exit Sub
        ' One flag per option group, set once a token for that group has been applied; this is
        ' what makes the first token win.
        Dim aOPT(6) As Boolean
        aOPT(0) = False  'grtree+ (DisplayGroupTree)
        aOPT(1) = False  'statusbar+ (DisplayStatusBar)
        aOPT(2) = False  'exportbtn+ (ShowExportButton)
        aOPT(3) = False  'prnbtn+ (ShowPrintButton)
        aOPT(4) = False  'pp(n) ,lp (ShowNthPage/ShowLastPage)
        aOPT(5) = False  'EscClose
        aOPT(6) = False  'GroupTreeButton

        Dim screenVIEWopt() As String = viewOPT.Split(","c)
        With oCV
            Dim ostr As String = ""
            ' A trailing comma yields an empty last token, which matches nothing.
            For N As Integer = 0 To UBound(screenVIEWopt)
                ostr = screenVIEWopt(N).ToLower().Trim()
                Select Case ostr
                    Case "grouptree+", "grtree+"
                        If aOPT(0) = False Then
                            .DisplayGroupTree = True
                            aOPT(0) = True
                        End If
                    Case "grouptree-", "grtree-"
                        If aOPT(0) = False Then
                            .DisplayGroupTree = False
                            aOPT(0) = True
                        End If
                    Case "statusbar+"
                        If aOPT(1) = False Then
                            .DisplayStatusBar = True
                            aOPT(1) = True
                        End If
                    Case "statusbar-"
                        If aOPT(1) = False Then
                            .DisplayStatusBar = False
                            aOPT(1) = True
                        End If
                    ' "lp" shares slot 4 with "pp(n)", so only the page jump that comes first is
                    ' applied.
                    Case "lp" 'last page
                        If aOPT(4) = False Then
                            .ShowLastPage()
                            aOPT(4) = True
                        End If
                    Case "exportbutton+", "exportbtn+"
                        If aOPT(2) = False Then
                            .ShowExportButton = True
                            aOPT(2) = True
                        End If
                    Case "exportbutton-", "exportbtn-"
                        If aOPT(2) = False Then
                            .ShowExportButton = False
                            aOPT(2) = True
                        End If
                    Case "printbutton+", "printbtn+", "prnbtn+"
                        If aOPT(3) = False Then
                            .ShowPrintButton = True
                            aOPT(3) = True
                        End If
                    Case "printbutton-", "printbtn-", "prnbtn-"
                        If aOPT(3) = False Then
                            .ShowPrintButton = False
                            aOPT(3) = True
                        End If
                    ' Stored on this object rather than on the viewer; the host reads it back
                    ' through EscCLOSE.
                    Case "escclose+" 'escape-key close (esc-key close)
                        If aOPT(5) = False Then
                            Me.EscCLOSE_v = True
                            aOPT(5) = True
                        End If
                    Case "escclose-"
                        If aOPT(5) = False Then
                            Me.EscCLOSE_v = False
                            aOPT(5) = True
                        End If
                    Case "groupbutton+", "grbtn+"
                        If aOPT(6) = False Then
                            .ShowGroupTreeButton = True
                            aOPT(6) = True
                        End If
                    Case "groupbutton-", "grbtn-"
                        If aOPT(6) = False Then
                            .ShowGroupTreeButton = False
                            aOPT(6) = True
                        End If
                End Select

                ' Tested after the Select on the lowercased token, so "PP(3)" matches too, while
                ' "prnbtn+" does not.
                If Left(ostr, 2) = "pp" Then
                    'pp(n)
                    If aOPT(4) = False Then
                        ' Keeps the original casing, which makes no difference because only digits
                        ' are kept below.
                        Dim oStr1 As String = screenVIEWopt(N).Trim()
                        Dim nStr As String = ""
                        Dim n1 As Integer = 0 'temporary counter
                        ' Collects every character that IsNumeric accepts on its own, wherever it
                        ' sits. For example, "pp(12)" gives "12" and then ShowNthPage(12), and
                        ' "pp(1)(2)" also gives "12".
                        For n1 = 1 To oStr1.Length
                            If IsNumeric(Mid(oStr1, n1, 1)) Then nStr &= Mid(oStr1, n1, 1)
                        Next
                        ' A bare "pp" yields no digits, so no page is shown.
                        If nStr <> "" Then
                            .ShowNthPage(CInt(Val(nStr)))
                        End If
                    End If
                    ' Set even when no page number was found, so a bare "pp" still blocks a later
                    ' "lp" or "pp(n)".
                    aOPT(4) = True
                End If
            Next
        End With
    End Sub


End Class
