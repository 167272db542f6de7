' Stand-in for the Crystal Reports engine and viewer (CrystalDecisions.*), a Windows-only
' renderer that no registry here serves. It holds only the members this program calls. The
' engine does not read the .rpt file: Load checks that the file is there, and the viewer shows,
' as plain text, what its report was given.
Imports System.ComponentModel
Imports System.IO

Namespace Global.CrystalDecisions.Shared
    Public Interface IParameterField
    End Interface

    Public Class RequestContext
    End Class

    Public Class ExportOptions
    End Class
End Namespace

Namespace Global.CrystalDecisions.ReportSource
    Public Interface ICachedReport
        Property IsCacheable() As Boolean
        Property ShareDBLogonInfo() As Boolean
        Property CacheTimeOut() As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromMinutes(10)
    End Class
End Namespace

Namespace Global.CrystalDecisions.CrystalReports.Engine
    Public Class Section
    End Class

    Public Class ReportDefinition
        Public ReadOnly Sections As New List(Of Section)
    End Class

    Public Class FormulaFieldDefinition
        Public ReadOnly Name As String
        Public Text As String = ""
        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>A formula field is made the first time its name is asked for.</summary>
    Public Class FormulaFieldDefinitions
        Inherits List(Of FormulaFieldDefinition)
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As FormulaFieldDefinition
            Get
                Dim fld As FormulaFieldDefinition = Find(Function(f) f.Name = name)
                If fld Is Nothing Then
                    fld = New FormulaFieldDefinition(name)
                    Add(fld)
                End If
                Return fld
            End Get
        End Property
    End Class

    Public Class ParameterFieldDefinition
        Implements CrystalDecisions.Shared.IParameterField
        Public CurrentValue As Object
    End Class

    Public Class DataDefinition
        Public ReadOnly FormulaFields As New FormulaFieldDefinitions
        Public ReadOnly ParameterFields As New List(Of ParameterFieldDefinition)
    End Class

    Public Class ReportDocument
        Inherits Component
        Private fileName_v As String = ""
        Public RecordSelectionFormula As String = ""
        Public ReadOnly DataDefinition As New DataDefinition
        Public ReadOnly ReportDefinition As New ReportDefinition

        Public ReadOnly Property FileName() As String
            Get
                Return fileName_v
            End Get
        End Property

        Public Sub Load(ByVal filename As String)
            If Not File.Exists(filename) Then Throw New FileNotFoundException("Load report failed.", filename)
            fileName_v = filename
        End Sub

        Public Sub SetParameterValue(ByVal index As Integer, ByVal value As Object)
            ' Parameter fields are added until the index exists, so any non-negative index is
            ' accepted. The real engine has only the parameters the report defines and rejects an
            ' index past them.
            Do While DataDefinition.ParameterFields.Count <= index
                DataDefinition.ParameterFields.Add(New ParameterFieldDefinition)
            Loop
            DataDefinition.ParameterFields(index).CurrentValue = value
        End Sub
    End Class

    ''' <summary>A report compiled into the program, known by its resource name.</summary>
    Public Class ReportClass
        Inherits ReportDocument
        Public Overridable Property ResourceName() As String = ""
    End Class
End Namespace

Namespace Global.CrystalDecisions.Windows.Forms
    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.TextBox
        Private reportSource_v As Object
        ''' <summary>The page asked for; 0 means the last page.</summary>
        Private page_v As Integer = 1
        Public DisplayGroupTree As Boolean = True
        Public DisplayStatusBar As Boolean = True
        Public ShowExportButton As Boolean = True
        Public ShowPrintButton As Boolean = True
        Public ShowGroupTreeButton As Boolean = True

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            ScrollBars = System.Windows.Forms.ScrollBars.Both
        End Sub

        Public Property ReportSource() As Object
            Get
                Return reportSource_v
            End Get
            Set(ByVal value As Object)
                reportSource_v = value
                ShowReport()
            End Set
        End Property

        ''' <summary>
        ''' This stub only records the page and rewrites the text, which then shows the page number.
        ''' The real viewer moves its display to that page.
        ''' </summary>
        Public Sub ShowNthPage(ByVal pageNumber As Integer)
            page_v = pageNumber
            ShowReport()
        End Sub

        Public Sub ShowLastPage()
            page_v = 0
            ShowReport()
        End Sub

        Private Sub ShowReport()
            Dim rpt As CrystalReports.Engine.ReportDocument = TryCast(reportSource_v, CrystalReports.Engine.ReportDocument)
            If rpt Is Nothing Then Exit Sub
            Dim lines As New List(Of String)
            If TypeOf rpt Is CrystalReports.Engine.ReportClass Then
                lines.Add("Report: " & CType(rpt, CrystalReports.Engine.ReportClass).ResourceName)
            Else
                lines.Add("Report: " & rpt.FileName)
            End If
            lines.Add("Selection: " & rpt.RecordSelectionFormula)
            For Each fld As CrystalReports.Engine.FormulaFieldDefinition In rpt.DataDefinition.FormulaFields
                lines.Add(fld.Name & ": " & fld.Text)
            Next
            For i As Integer = 0 To rpt.DataDefinition.ParameterFields.Count - 1
                lines.Add("Parameter " & i & ": " & Convert.ToString(rpt.DataDefinition.ParameterFields(i).CurrentValue))
            Next
            lines.Add("Page: " & IIf(page_v = 0, "last", page_v))
            Text = String.Join(vbCrLf, lines)
        End Sub
    End Class
End Namespace
