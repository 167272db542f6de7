<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPERIOD
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dtpADMIN_DT1 = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpADMIN_DT2 = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSHOW = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'dtpADMIN_DT1
        '
        Me.dtpADMIN_DT1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpADMIN_DT1.Location = New System.Drawing.Point(101, 65)
        Me.dtpADMIN_DT1.Name = "dtpADMIN_DT1"
        Me.dtpADMIN_DT1.Size = New System.Drawing.Size(92, 20)
        Me.dtpADMIN_DT1.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(39, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Duration"
        '
        'dtpADMIN_DT2
        '
        Me.dtpADMIN_DT2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpADMIN_DT2.Location = New System.Drawing.Point(236, 65)
        Me.dtpADMIN_DT2.Name = "dtpADMIN_DT2"
        Me.dtpADMIN_DT2.Size = New System.Drawing.Size(92, 20)
        Me.dtpADMIN_DT2.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(205, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "To"
        '
        'btnSHOW
        '
        Me.btnSHOW.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSHOW.Location = New System.Drawing.Point(141, 149)
        Me.btnSHOW.Name = "btnSHOW"
        Me.btnSHOW.Size = New System.Drawing.Size(88, 23)
        Me.btnSHOW.TabIndex = 15
        Me.btnSHOW.Text = "OK"
        Me.btnSHOW.UseVisualStyleBackColor = True
        '
        'frmPERIOD
        '
        Me.AcceptButton = Me.btnSHOW
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(370, 192)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnSHOW)
        Me.Controls.Add(Me.dtpADMIN_DT2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtpADMIN_DT1)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPERIOD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SELECT PERIOD"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtpADMIN_DT1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpADMIN_DT2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSHOW As System.Windows.Forms.Button

End Class
