'=========================================================================== 
' 
' Form Name     :frmPERIOD   (.frm) 
' 
' Purpose       :period selector 
' 
'=========================================================================== 

Public Class frmPERIOD
    ''' <summary>
    ''' Picks which pair of dates pre-fills the two pickers on load: Open and Close come from
    ''' oOPTION1, Defa comes from oBASE1.Default_dt, and Dt1TODt2 uses dates the caller supplies.
    ''' </summary>
    Enum periodSpan
        OpenToClose = 0
        DefaToDefa = 1
        OpenToDefa = 2
        DefaToClose = 3
        Dt1TODt2 = 4
    End Enum
#Region "Attributes"

    ''' <summary>
    ''' Stays empty unless Show is clicked with the dates in order, so a caller can check for an
    ''' empty value to tell that no period was chosen.
    ''' </summary>
    Private filterFormula_v As String = ""
    Private dtFIELD_v As String = ""

    ''' <summary>
    ''' Callers set these before showing the form to pre-fill it in Dt1TODt2 mode, and the form
    ''' writes the chosen dates back to them. Nothing here means Date.MinValue.
    ''' </summary>
    Public dt1_v As Date = Nothing
    Public dt2_v As Date = Nothing

    ''' <summary>
    ''' Read once when the form is created, and it selects a two-digit or four-digit year pattern on
    ''' load.
    ''' </summary>
    Private centuryOff_v As Boolean = oOPTION1.CenturyOff
    Private periodSpanType_v As Short = periodSpan.OpenToClose
#End Region

#Region " Methods "

    Private Sub frmPERIOD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Turn on VisualStyles
        Application.EnableVisualStyles()

        ' Pressing Enter runs the same validation as clicking Show.
        AcceptButton = btnSHOW

        oBASE1.setDefault_dt(Nothing)

        Dim date_from As Date
        Dim date_to As Date
        ' Format returns a string, and ParseExact reads it back to a Date with the same pattern,
        ' whatever order the current culture gives day and month.
        Dim formatDate As String = IIf(CenturyOff, "dd/MM/yy", "dd/MM/yyyy")

        Select Case periodSpanType
            Case periodSpan.OpenToClose
                date_from = Date.ParseExact(Format(oOPTION1.Open_dt, formatDate), formatDate, Nothing)
                date_to = Date.ParseExact(Format(oOPTION1.Close_dt, formatDate), formatDate, Nothing)
            Case periodSpan.DefaToDefa
                date_from = Date.ParseExact(Format(oBASE1.Default_dt, formatDate), formatDate, Nothing)
                date_to = Date.ParseExact(Format(oBASE1.Default_dt, formatDate), formatDate, Nothing)
            Case periodSpan.OpenToDefa
                date_from = Date.ParseExact(Format(oOPTION1.Open_dt, formatDate), formatDate, Nothing)
                date_to = Date.ParseExact(Format(oBASE1.Default_dt, formatDate), formatDate, Nothing)
            Case periodSpan.DefaToClose
                date_from = Date.ParseExact(Format(oBASE1.Default_dt, formatDate), formatDate, Nothing)
                date_to = Date.ParseExact(Format(oOPTION1.Close_dt, formatDate), formatDate, Nothing)
            ' Handles Dt1TODt2 and any value outside the enum. The open and close dates are the
            ' fallback.
            Case Else
                date_from = Format(oOPTION1.Open_dt, "Short Date")
                date_to = Format(oOPTION1.Close_dt, "Short Date")
                ' Comparing with Nothing tests for Date.MinValue, so if the caller supplied only
                ' one of the two dates, both pickers keep the open/close fallback.
                If dt1 <> Nothing And dt2 <> Nothing Then
                    date_from = Date.ParseExact(Format(dt1, formatDate), formatDate, Nothing)
                    date_to = Date.ParseExact(Format(dt2, formatDate), formatDate, Nothing)
                End If
        End Select

        dtpADMIN_DT1.Text = date_from
        dtpADMIN_DT2.Text = date_to

    End Sub

    Private Sub btnSHOW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSHOW.Click
        ' Year-first, zero-padded text lets the string comparison below follow calendar order.
        ' With day-first text, "02/..." of a later month would sort before "30/..." of an earlier
        ' one.
        Dim date1 As String = Format(CType(dtpADMIN_DT1.Text, Date), "yyyy/MM/dd")
        Dim date2 As String = Format(CType(dtpADMIN_DT2.Text, Date), "yyyy/MM/dd")

        Dim strFilter As String
        If date1 <= date2 Then
            ' Passing the date through oOPTION1.dtFormat keeps only the parts that format carries
            ' before the date is stored for the caller.
            dt1_v = Date.ParseExact(Format(CType(date1, Date), oOPTION1.dtFormat), oOPTION1.dtFormat, Nothing)
            dt2_v = Date.ParseExact(Format(CType(date2, Date), oOPTION1.dtFormat), oOPTION1.dtFormat, Nothing)

            ' Builds text like " (field >= #yyyy/MM/dd# AND field <= #yyyy/MM/dd# ) " with both
            ' ends included. dtFIELD must be set beforehand, or the field name is empty.
            strFilter = " (" & dtFIELD & " >= #" & date1.Trim
            strFilter = strFilter & "# AND " & dtFIELD & " <= #" & date2.Trim & "# ) "
            Me.filterFormula = strFilter
            ' The form closes only on success. On error it stays open so the dates can be
            ' corrected.
            Me.Close()
        Else
            Dim strM2 As String
            strM2 = "Sorry !" & vbCr & vbCr & "Date " & _
                     Format(dtpADMIN_DT1.Text, "Short Date") & _
                     vbCr & "is larger than" & Space(40) & vbCr & "Date " & _
                     Format(dtpADMIN_DT2.Text, "Short Date")
            MessageBox.Show(strM2)
        End If
    End Sub

#End Region

    Public Property filterFormula() As String
        Get
            Return filterFormula_v
        End Get
        Set(ByVal Value As String)
            filterFormula_v = Value
        End Set
    End Property

    Public Property dtFIELD() As String
        Get
            Return dtFIELD_v
        End Get
        Set(ByVal Value As String)
            dtFIELD_v = Value
        End Set
    End Property

    Public ReadOnly Property dt1() As Date
        Get
            Return dt1_v
        End Get
    End Property
    Public ReadOnly Property dt2() As Date
        Get
            Return dt2_v
        End Get
    End Property

    Public Property CenturyOff() As Boolean
        Get
            Return centuryOff_v
        End Get
        Set(ByVal Value As Boolean)
            centuryOff_v = Value
        End Set
    End Property

    Public Property periodSpanType() As Short
        Get
            Return periodSpanType_v
        End Get
        Set(ByVal Value As Short)
            periodSpanType_v = Value
        End Set
    End Property

End Class
