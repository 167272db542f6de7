''' <summary>
''' Shows an animated "Wait..." message. Every 15 ms the timer tick redraws the text centred in the
''' client area, using a gradient from blue to the form's back colour. The gradient's end point
''' moves along x by gradiantStep on each tick, starting at 10 and rising by 5 until it reaches
''' exactly 500. It then falls by 5 until it reaches exactly -50 and turns back, so the shading
''' sweeps back and forth. Each tick creates and disposes its own graphics, font and brush.
''' </summary>
Public Class frmWAIT

    Private Const TextTimerInterval As Integer = 15

    Protected currentGradientShift As Integer = 10
    Protected gradiantStep As Integer = 5

    Private Sub frmWAIT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tmrAnimation.Interval = TextTimerInterval
    End Sub

    Protected Overridable Sub TimerOnTick(ByVal obj As Object, ByVal ea As System.EventArgs) Handles tmrAnimation.Tick
        Dim fontSize As Integer = 50

        Dim g As Graphics = CreateGraphics()
        Dim myFont As New Font("Microsoft Sans Serif", fontSize, FontStyle.Bold, GraphicsUnit.Point)
        Dim canvasText As String = "Wait..."
        Dim textSize As SizeF = g.MeasureString(canvasText, myFont)
        Dim location As New PointF((ClientSize.Width - textSize.Width) / 2, (ClientSize.Height - textSize.Height) / 2)

        Dim startLocation As New PointF(0, 0)
        Dim endLocation As New PointF(currentGradientShift, 200)

        Dim brush As New System.Drawing.Drawing2D.LinearGradientBrush(startLocation, endLocation, Color.Blue, BackColor)

        g.DrawString(canvasText, myFont, brush, location)
        g.Dispose()
        myFont.Dispose()
        brush.Dispose()

        currentGradientShift += gradiantStep
        If currentGradientShift = 500 Then
            gradiantStep = -5
        ElseIf currentGradientShift = -50 Then
            gradiantStep = +5
        End If
    End Sub

End Class
