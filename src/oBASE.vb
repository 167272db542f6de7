Imports System.IO

Public Class oBASE
    Private cIcon_v As System.Drawing.Icon = My.Resources.CrystalHISAB

    Public ReadOnly Property z_user() As Boolean
        Get
            ' The ordinary access key in Main is honoured only while this marker file exists.
            Return System.IO.File.Exists("G:\A_SUPER_USER\SuperUser.txt")
        End Get
    End Property
    Public ReadOnly Property cIcon() As System.Drawing.Icon
        Get
            Return cIcon_v
        End Get
    End Property
    Public ReadOnly Property DATA_FILE() As String
        Get
            Return "HisabMain.DBC"
        End Get
    End Property
    Public ReadOnly Property cSYS_FILE() As String
        Get
            Return "System.MDB"
        End Get
    End Property
    Public ReadOnly Property MY_SERVER() As String
        Get
            ' The executable's folder counts as the server root only when both the system file
            ' under BIN and the data file under DATA are present there. Otherwise the root is
            ' HISAB_MDB1 on the drive of the current directory.
            If System.IO.File.Exists(cHISAB_HOME & "BIN\" & cSYS_FILE) And System.IO.File.Exists(cHISAB_HOME & "DATA\" & DATA_FILE) Then
                Return cHISAB_HOME
            Else : Return cMY_DRIVE & "HISAB_MDB1\"
            End If
        End Get
    End Property
    Public ReadOnly Property cHISAB_HOME() As String
        Get
            Dim cAppPATH As String = System.Windows.Forms.Application.ExecutablePath()
            ' AddBs makes the result always end in a backslash, so BIN\ and DATA\ can be appended
            ' directly.
            cAppPATH = AddBs(System.IO.Directory.GetParent(cAppPATH).ToString)
            Return cAppPATH
        End Get
    End Property
    Public ReadOnly Property cCURDIR() As String
        Get
            Return AddBs(System.IO.Directory.GetCurrentDirectory)
        End Get
    End Property
    Public ReadOnly Property cMY_DRIVE() As String
        Get
            ' GetDirectoryRoot already ends in a backslash, for example "C:\", so a folder name
            ' can be appended directly.
            Return System.IO.Directory.GetDirectoryRoot(cCURDIR)
        End Get
    End Property
    Public ReadOnly Property cSYS_PATH() As String
        Get
            Return MY_SERVER & "BIN\"
        End Get
    End Property
    Public ReadOnly Property cDATA_PATH_ROOT() As String
        Get
            Return MY_SERVER & "DATA\"
        End Get
    End Property
    Private DATA_PATH_v As String = ""
    Public Property DATA_PATH() As String
        Get
            Return DATA_PATH_v
        End Get
        Set(ByVal cDataPath As String)
            DATA_PATH_v = cDataPath
        End Set
    End Property
    Public ReadOnly Property cCONNECTION_String_DATA() As String
        Get
            ' DATA_PATH is used exactly as given as the data source, and no separator is added
            ' here.
            Return "Provider=VFPOLEDB.1; Data Source=" & DATA_PATH & ";Password='';Collating Sequence=MACHINE;"
        End Get
    End Property
    Private Co_Nm_v As String = ""
    Public Property Co_Nm() As String
        Get
            Return Co_Nm_v
        End Get
        Set(ByVal cCo_Nm As String)
            Co_Nm_v = cCo_Nm
        End Set
    End Property
    Private cPeriod_v As String = ""
    Public Property cPeriod() As String
        Get
            Return cPeriod_v
        End Get
        Set(ByVal value As String)
            cPeriod_v = value
        End Set
    End Property
    Private _SoftUsr_v As String = ""
    Public Property SoftUsr() As String
        Get
            Return _SoftUsr_v
        End Get
        Set(ByVal cSoftUsr As String)
            _SoftUsr_v = cSoftUsr
        End Set
    End Property
    Public Function AddBs(ByVal cPath As String) As String
        Dim cTmp As String = ""
        ' Appends a backslash only when one is missing, so "C:\Data" and "C:\Data\" both give
        ' "C:\Data\". cPath must not be Nothing.
        cTmp = cPath + IIf(Not cPath.EndsWith("\"), "\", "")
        Return cTmp
    End Function
    Public Function getREPORT_PATH(ByVal rpt As String) As String
        Dim pth As String = ""
        ' Reports are looked up first under the server's REPORTS\CRYSTAL folder, then in the fixed
        ' folder below. An empty result means neither folder holds the file.
        Dim cSERVER_RPT_ROOT As String = MY_SERVER & "REPORTS\CRYSTAL\"
        Dim cCODE_PATH As String = "J:\DOTNET8.1\PROJECTS\CrystalHISAB\CrystalHISAB\"
        If rpt <> "" Then
            ' Any extension passed in is replaced, so "sales.hrpt" and "sales" both look for
            ' "sales.rpt".
            rpt = ForceExt(rpt, "rpt")
            If File.Exists(cSERVER_RPT_ROOT & rpt) Then
                pth = cSERVER_RPT_ROOT & rpt
            Else
                If File.Exists(cCODE_PATH & rpt) Then
                    pth = cCODE_PATH & rpt
                End If
            End If
        End If
        If Not File.Exists(pth) Then
        End If
        Return pth
    End Function
    Public Function getREPORT_FILE(ByVal rpt As String) As String
        Return getREPORT_PATH(rpt)
    End Function
    Public ReadOnly Property dtFormat() As String
        Get
            Return "yyyy/MM/dd"
        End Get
    End Property
    Public Function getDtFormated(ByVal dt As String, ByVal nTYP As Integer) As Date
        Dim cFn As String = "dd/MM/yyyy"
        Select Case nTYP
            Case 0
                cFn = "dd/MM/yyyy"
            Case 1
                cFn = "d/M/yy"
            Case 2
                cFn = dtFormat
            Case 3
                cFn = "M/d/yyyy"
            Case 4
                cFn = "MM/dd/yyyy"
            Case Else
                cFn = "dd/MM/yyyy"
        End Select
        ' CDate parses dt with the current culture. The formatted text is then read back to a Date
        ' with the same format, so day and month keep their places.
        Return Date.ParseExact(Format(CDate(dt), cFn), cFn, Nothing)
    End Function

    Public Function getDtFormated(ByVal dt As String) As Date
        Return getDtFormated(dt, 0)
    End Function
    Public Function getDtFormated(ByVal dt As Date, ByVal nTYP As Integer) As String
        Dim cFn As String = "dd/MM/yyyy"
        Select Case nTYP
            Case 0
                cFn = "dd/MM/yyyy"
            Case 1
                cFn = "d/M/yy"
            Case 2
                cFn = dtFormat
            Case 3
                cFn = "M/d/yyyy"
            Case 4
                cFn = "MM/dd/yyyy"
            Case Else
                cFn = "dd/MM/yyyy"
        End Select
        Return Format(dt, cFn)
    End Function

    Public Function getDtFormated(ByVal dt As Date) As String
        Return getDtFormated(dt, 0)
    End Function
    Public Function getDtFormatEXP(ByVal dt As String, ByVal IsSQL As Boolean) As String
        Dim f_upp As String = "{", f_low As String = "}"
        Dim cFn As String = "M/d/yyyy" 'ALWAYS ENGLISH NOT Like : "dd" ===>>> "d"
        If Not IsSQL Then
            cFn = dtFormat
        End If
        ' The date is wrapped in braces. The SQL form uses month/day/year with no zero padding,
        ' and the other form uses dtFormat.
        Return f_upp & Format(CDate(dt), cFn) & f_low
    End Function

    Public Function getDtFormatEXP(ByVal dt As String) As String
        Return getDtFormatEXP(dt, True)
    End Function
    Public Function getDtFormatEXP(ByVal dt As Date, ByVal IsSQL As Boolean) As String
        Dim f_upp As String = "{", f_low As String = "}"
        Dim cFn As String = "M/d/yyyy" 'ALWAYS ENGLISH NOT Like : "dd" ===>>> "d"
        If Not IsSQL Then
            cFn = dtFormat
        End If
        Return f_upp & Format(dt, cFn) & f_low
    End Function

    Public Function getDtFormatEXP(ByVal dt As Date) As String
        Return getDtFormatEXP(dt, True)
    End Function

    ''' <summary>
    ''' Tests that a value is not a DBNull. If it is, a default value for its type is returned.
    ''' </summary>
    ''' <param name="value">The value to test.</param>
    ''' <returns>If the test value is not a DBNull then the original value; otherwise the default value is returned.</returns>
    Public Function NVL(ByVal value As Object) As Object
        NVL = Nothing
        Dim nullVal As Object = Nothing
        If nullVal Is Nothing Then
            ' GetType is called before the DBNull test, so value must not be Nothing.
            Dim cTYP As String = value.GetType.ToString
            Select Case cTYP
                Case "System.String"
                    nullVal = ""
                Case "System.Integer"
                    nullVal = 0
                Case "System.Double"
                    nullVal = 0.0
                Case "System.Boolean"
                    nullVal = False
            End Select
        End If
        NVL = IIf(IsDBNull(value), nullVal, value)
    End Function

    ''' <summary>
    ''' Tests that a value is not a DBNull. If it is, a default value can be specified.
    ''' </summary>
    ''' <param name="value">The value to test.</param>
    ''' <returns>If the test value is not a DBNull then the original value; otherwise the default value is returned.</returns>
    Public Function NVL(ByVal value As Object, ByVal nullVal As Object) As Object
        NVL = Nothing
        If Not IsDBNull(value) And value IsNot Nothing Then
            NVL = value
        ElseIf nullVal IsNot Nothing Then
            NVL = nullVal
        Else
            If nullVal Is Nothing Then
                Dim cTYP As String = value.GetType.ToString
                Select Case cTYP
                    Case "System.String"
                        nullVal = ""
                    Case "System.Integer"
                        nullVal = 0
                    Case "System.Double"
                        nullVal = 0.0
                    Case "System.Boolean"
                        nullVal = False
                    Case Else
                        nullVal = Nothing
                End Select
            End If
            NVL = IIf(IsDBNull(value), nullVal, value)
        End If
    End Function

    ''' <summary>
    ''' Ensures that a file name has the given extension, replacing any existing one.
    ''' </summary>
    ''' <param name="cFileName">The file name or path to test.</param>
    ''' <param name="cExtension">The extension to give the file name.</param>
    ''' <returns>The file name with the extension.</returns>
    Public Shared Function ForceExt(ByVal cFileName As String, ByVal cExtension As String) As String
        Dim lnLastSlash, lnLastDot As Integer
        Dim lnLen As Integer

        cFileName = cFileName.Trim()

        'Get length of cFileName

        lnLen = cFileName.Length()

        'Get position of last period in file name

        lnLastDot = cFileName.LastIndexOf("."c) + 1

        'If no period is found, just tack on extension

        If lnLastDot < 1 Then
            ' With no dot at all the extension is simply appended, so "report" gives "report.rpt".
            Return cFileName & "." & cExtension
        End If

        'Get Position of last slash

        lnLastSlash = cFileName.LastIndexOf("\"c) + 1

        'If the last period comes after the last slash,
        'then there is already an extension.

        If lnLastDot > lnLastSlash Then
            ' lnLastDot is the 1-based position of the last dot, and only the last extension is
            ' replaced, so "a\b.c.txt" gives "a\b.c.rpt".
            Return cFileName.Substring(0, lnLastDot - 1) & "." & cExtension
        Else
            ' A dot that appears only in a folder name is kept, so "v1.2\rep" gives
            ' "v1.2\rep.rpt".
            Return cFileName & "." & cExtension
        End If

    End Function

    ''' <summary>
    ''' Gets just the name of a file from a full path. 
    ''' </summary>
    ''' <param name="cFileName">The file path to get the name of.</param>
    ''' <returns>The name of the file minus it's path.</returns>
    Public Shared Function JustFName(ByVal cFileName As String) As String
        Dim fi As FileInfo = New FileInfo(cFileName)

        Return fi.Name

    End Function

    ''' <summary>
    ''' Returns the path portion of a file name.
    ''' </summary>
    ''' <param name="cPath">The path and file name.</param>
    ''' <returns>The path portion of the fully qualified file.</returns>
    Public Shared Function JustPath(ByVal cPath As String) As String


        Dim cNewPath As String = cPath.Trim

        ' Without a backslash there is no path part. The result has no trailing backslash, so
        ' "C:\r\a.rpt" gives "C:\r".
        If cNewPath.IndexOf("\"c) = -1 Then
            Return ""
        End If

        Return cNewPath.Substring(0, cNewPath.LastIndexOf("\"c))

    End Function

    ''' <summary>
    ''' Returns just the stem (filename.ext or this case FNAME part) 
    ''' of a full path file name.
    ''' </summary>
    ''' <param name="cPath">The path and file name.</param>
    ''' <returns>The extracted stem.</returns>
    Public Shared Function JustStem(ByVal cPath As String) As String


        Dim cNewPath As String = JustFName(cPath.Trim)

        If cNewPath.IndexOf(".") = -1 Then
            Return cNewPath
        End If

        ' Only the last extension is removed, so "a.b.rpt" gives "a.b".
        Return cNewPath.Substring(0, cNewPath.LastIndexOf("."c))

    End Function
    Public Function getTFexp(ByVal fld As String, ByVal tf As Boolean) As String

        Dim sTRUE As String = ""
        If tf Then
            ' The spaces on both sides let the result be joined into a larger filter, so "paid"
            ' with True gives " paid =1 ".
            sTRUE = " " & fld & " =1 "
        Else
            sTRUE = " " & fld & " =0 "
        End If

        Return sTRUE
    End Function
    Dim Default_dt_v As Date
    Public Sub setDefault_dt(ByVal dt As Date)
        If dt = Nothing Then
            ' With no date given, today is clamped to the open–close range: a range that starts in
            ' the future gives Open_dt, and one that has already closed gives Close_dt.
            Default_dt_v = IIf(oOPTION1.Open_dt > Now(), oOPTION1.Open_dt, _
                IIf(oOPTION1.Close_dt < Now(), oOPTION1.Close_dt, Now()))
        Else
            ' A given date is kept only when it lies inside the range, bounds included. Outside
            ' the range today is used, not the nearest bound.
            Default_dt_v = IIf((dt >= oOPTION1.Open_dt And dt <= oOPTION1.Close_dt), dt, Now())
        End If
    End Sub
    Public ReadOnly Property Default_dt() As Date
        Get
            If oOPTION1.CenturyOff Then
                ' The stored value is formatted to text and read back with the same format on every
                ' read, which drops any time of day. With CenturyOff the two-digit year is read
                ' back by the current culture's calendar.
                Default_dt_v = Date.ParseExact(Format(Default_dt_v, "dd/MM/yy"), "dd/MM/yy", Nothing)
            Else
                Default_dt_v = Date.ParseExact(Format(Default_dt_v, "dd/MM/yyyy"), "dd/MM/yyyy", Nothing)
            End If
            Return Default_dt_v
        End Get
    End Property
    Public Shared Function JustExt(ByVal cFileName As String) As String
        Dim fi As FileInfo = New FileInfo(cFileName)

        Return fi.Extension
    End Function

    End Class
