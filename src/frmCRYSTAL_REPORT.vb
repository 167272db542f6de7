Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Shows the report that oCRYSTAL1 describes. Callers fill oCRYSTAL1 after creating the form,
''' so the report is loaded in Load.
''' </summary>
Public Class frmCRYSTAL_REPORT
    ''' <summary>
    ''' 1 lets a report name with no file fall back to the embedded Itemledg report.
    ''' </summary>
    Private runMode_v As Integer = 0

    ''' <summary>
    ''' The selection, parameters and titles are applied before ReportSource is assigned, because
    ''' the viewer shows the report as soon as it gets its source. The wait form is closed in
    ''' Finally, so a report that fails to load, such as a missing file with runMode 0, does not
    ''' leave the wait form open.
    ''' </summary>
    Private Sub frmCRYSTAL_REPORT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = oCRYSTAL1.winTITLE
        Me.Icon = oBASE1.cIcon
        Dim fWAIT As New frmWAIT
        fWAIT.Show()
        Try
            Dim oRpt As ReportDocument
            ' Itemledg is used only when runMode is 1 and the named file is absent. In every other
            ' case the named file is loaded.
            If runMode = 1 And Not System.IO.File.Exists(oCRYSTAL1.myReportName) Then
                oRpt = New Itemledg
            Else
                oRpt = New ReportDocument
                oRpt.Load(oCRYSTAL1.myReportName)
            End If
            With oCRYSTAL1
                If .filterFormula <> "" Then oRpt.RecordSelectionFormula = .filterFormula
                ' Values are set by position, so aParamVALs(0) fills the report's first parameter
                ' and the list order must follow the report's parameter order.
                For i As Integer = 0 To .aParamVALs.Count - 1
                    oRpt.SetParameterValue(i, .aParamVALs(i))
                Next
                oRpt.DataDefinition.FormulaFields("reportTitle").Text = .reportTitle
                oRpt.DataDefinition.FormulaFields("reportTitle2").Text = .reportTitle2
                oRpt.DataDefinition.FormulaFields("reportTitle3").Text = .reportTitle3
                oRpt.DataDefinition.FormulaFields("reportTitle4").Text = .reportTitle4
            End With
            CrystalReportViewer1.ReportSource = oRpt
        Finally
            fWAIT.Close()
        End Try
    End Sub

    Private Sub frmCRYSTAL_REPORT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape And oCRYSTAL1.EscCLOSE Then Me.Close()
    End Sub

    Public Property runMode() As Integer
        Get
            Return runMode_v
        End Get
        Set(ByVal Value As Integer)
            runMode_v = Value
        End Set
    End Property
End Class
