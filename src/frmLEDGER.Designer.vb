<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLEDGER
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkSHOW_DETAIL1 = New System.Windows.Forms.CheckBox()
        Me.btnSHOW0 = New System.Windows.Forms.Button()
        Me.lvGENERAL1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnSHOW1 = New System.Windows.Forms.Button()
        Me.lvCREDITORS1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btnSHOW2 = New System.Windows.Forms.Button()
        Me.lvDEBTORS1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btnSHOW3 = New System.Windows.Forms.Button()
        Me.lvMARGE1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.btnSHOW4 = New System.Windows.Forms.Button()
        Me.lvITEMS1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.lblCAPTION = New System.Windows.Forms.Label()
        Me.btnCLOSE1 = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Location = New System.Drawing.Point(123, 77)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(677, 437)
        Me.Panel1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowToolTips = True
        Me.TabControl1.Size = New System.Drawing.Size(677, 437)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chkSHOW_DETAIL1)
        Me.TabPage1.Controls.Add(Me.btnSHOW0)
        Me.TabPage1.Controls.Add(Me.lvGENERAL1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(669, 411)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'chkSHOW_DETAIL1
        '
        Me.chkSHOW_DETAIL1.AutoSize = True
        Me.chkSHOW_DETAIL1.Location = New System.Drawing.Point(120, 375)
        Me.chkSHOW_DETAIL1.Name = "chkSHOW_DETAIL1"
        Me.chkSHOW_DETAIL1.Size = New System.Drawing.Size(97, 17)
        Me.chkSHOW_DETAIL1.TabIndex = 37
        Me.chkSHOW_DETAIL1.Text = "Show in details"
        Me.chkSHOW_DETAIL1.UseVisualStyleBackColor = True
        '
        'btnSHOW0
        '
        Me.btnSHOW0.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.btnSHOW0.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSHOW0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSHOW0.Location = New System.Drawing.Point(20, 370)
        Me.btnSHOW0.Name = "btnSHOW0"
        Me.btnSHOW0.Size = New System.Drawing.Size(75, 23)
        Me.btnSHOW0.TabIndex = 36
        Me.btnSHOW0.Text = "&Show"
        Me.btnSHOW0.UseVisualStyleBackColor = False
        '
        'lvGENERAL1
        '
        Me.lvGENERAL1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvGENERAL1.FullRowSelect = True
        Me.lvGENERAL1.HideSelection = False
        Me.lvGENERAL1.Location = New System.Drawing.Point(20, 41)
        Me.lvGENERAL1.Name = "lvGENERAL1"
        Me.lvGENERAL1.Size = New System.Drawing.Size(324, 323)
        Me.lvGENERAL1.TabIndex = 1
        Me.lvGENERAL1.UseCompatibleStateImageBehavior = False
        Me.lvGENERAL1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name Of Ledgers"
        Me.ColumnHeader1.Width = 300
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnSHOW1)
        Me.TabPage2.Controls.Add(Me.lvCREDITORS1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(669, 411)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Creditors"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnSHOW1
        '
        Me.btnSHOW1.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.btnSHOW1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSHOW1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSHOW1.Location = New System.Drawing.Point(406, 370)
        Me.btnSHOW1.Name = "btnSHOW1"
        Me.btnSHOW1.Size = New System.Drawing.Size(75, 23)
        Me.btnSHOW1.TabIndex = 37
        Me.btnSHOW1.Text = "&Show"
        Me.btnSHOW1.UseVisualStyleBackColor = False
        '
        'lvCREDITORS1
        '
        Me.lvCREDITORS1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lvCREDITORS1.FullRowSelect = True
        Me.lvCREDITORS1.HideSelection = False
        Me.lvCREDITORS1.Location = New System.Drawing.Point(17, 18)
        Me.lvCREDITORS1.Name = "lvCREDITORS1"
        Me.lvCREDITORS1.Size = New System.Drawing.Size(383, 375)
        Me.lvCREDITORS1.TabIndex = 1
        Me.lvCREDITORS1.UseCompatibleStateImageBehavior = False
        Me.lvCREDITORS1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Name Of Creditors"
        Me.ColumnHeader4.Width = 300
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "ID"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnSHOW2)
        Me.TabPage3.Controls.Add(Me.lvDEBTORS1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(669, 411)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Debtors"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnSHOW2
        '
        Me.btnSHOW2.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.btnSHOW2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSHOW2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSHOW2.Location = New System.Drawing.Point(405, 370)
        Me.btnSHOW2.Name = "btnSHOW2"
        Me.btnSHOW2.Size = New System.Drawing.Size(75, 23)
        Me.btnSHOW2.TabIndex = 39
        Me.btnSHOW2.Text = "&Show"
        Me.btnSHOW2.UseVisualStyleBackColor = False
        '
        'lvDEBTORS1
        '
        Me.lvDEBTORS1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvDEBTORS1.FullRowSelect = True
        Me.lvDEBTORS1.HideSelection = False
        Me.lvDEBTORS1.Location = New System.Drawing.Point(16, 18)
        Me.lvDEBTORS1.Name = "lvDEBTORS1"
        Me.lvDEBTORS1.Size = New System.Drawing.Size(383, 375)
        Me.lvDEBTORS1.TabIndex = 38
        Me.lvDEBTORS1.UseCompatibleStateImageBehavior = False
        Me.lvDEBTORS1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Name Of Debtors"
        Me.ColumnHeader2.Width = 300
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ID"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnSHOW3)
        Me.TabPage4.Controls.Add(Me.lvMARGE1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(669, 411)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Marged"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'btnSHOW3
        '
        Me.btnSHOW3.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.btnSHOW3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSHOW3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSHOW3.Location = New System.Drawing.Point(405, 370)
        Me.btnSHOW3.Name = "btnSHOW3"
        Me.btnSHOW3.Size = New System.Drawing.Size(75, 23)
        Me.btnSHOW3.TabIndex = 39
        Me.btnSHOW3.Text = "&Show"
        Me.btnSHOW3.UseVisualStyleBackColor = False
        '
        'lvMARGE1
        '
        Me.lvMARGE1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lvMARGE1.FullRowSelect = True
        Me.lvMARGE1.HideSelection = False
        Me.lvMARGE1.Location = New System.Drawing.Point(16, 18)
        Me.lvMARGE1.Name = "lvMARGE1"
        Me.lvMARGE1.Size = New System.Drawing.Size(383, 375)
        Me.lvMARGE1.TabIndex = 38
        Me.lvMARGE1.UseCompatibleStateImageBehavior = False
        Me.lvMARGE1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Name Of Creditors"
        Me.ColumnHeader6.Width = 300
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "ID"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.btnSHOW4)
        Me.TabPage5.Controls.Add(Me.lvITEMS1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(669, 411)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Stock"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'btnSHOW4
        '
        Me.btnSHOW4.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.btnSHOW4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSHOW4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSHOW4.Location = New System.Drawing.Point(404, 370)
        Me.btnSHOW4.Name = "btnSHOW4"
        Me.btnSHOW4.Size = New System.Drawing.Size(75, 23)
        Me.btnSHOW4.TabIndex = 41
        Me.btnSHOW4.Text = "&Show"
        Me.btnSHOW4.UseVisualStyleBackColor = False
        '
        'lvITEMS1
        '
        Me.lvITEMS1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.lvITEMS1.FullRowSelect = True
        Me.lvITEMS1.HideSelection = False
        Me.lvITEMS1.Location = New System.Drawing.Point(15, 18)
        Me.lvITEMS1.Name = "lvITEMS1"
        Me.lvITEMS1.Size = New System.Drawing.Size(383, 375)
        Me.lvITEMS1.TabIndex = 40
        Me.lvITEMS1.UseCompatibleStateImageBehavior = False
        Me.lvITEMS1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Name Of Products"
        Me.ColumnHeader8.Width = 250
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "ID"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Type"
        Me.ColumnHeader10.Width = 50
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(200, 3)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(580, 71)
        Me.DataGridView1.TabIndex = 42
        Me.DataGridView1.Visible = False
        '
        'lblCAPTION
        '
        Me.lblCAPTION.AutoSize = True
        Me.lblCAPTION.BackColor = System.Drawing.Color.Transparent
        Me.lblCAPTION.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCAPTION.ForeColor = System.Drawing.Color.Gold
        Me.lblCAPTION.Location = New System.Drawing.Point(2, 6)
        Me.lblCAPTION.Name = "lblCAPTION"
        Me.lblCAPTION.Size = New System.Drawing.Size(73, 19)
        Me.lblCAPTION.TabIndex = 21
        Me.lblCAPTION.Text = "Ledgers"
        '
        'btnCLOSE1
        '
        Me.btnCLOSE1.BackColor = System.Drawing.Color.Tan
        Me.btnCLOSE1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCLOSE1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCLOSE1.Location = New System.Drawing.Point(710, 530)
        Me.btnCLOSE1.Name = "btnCLOSE1"
        Me.btnCLOSE1.Size = New System.Drawing.Size(75, 23)
        Me.btnCLOSE1.TabIndex = 35
        Me.btnCLOSE1.Text = "Close"
        Me.btnCLOSE1.UseVisualStyleBackColor = False
        '
        'frmLEDGER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.btnCLOSE1)
        Me.Controls.Add(Me.lblCAPTION)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLEDGER"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ALL LEDGERs"
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblCAPTION As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents lvGENERAL1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvCREDITORS1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnCLOSE1 As System.Windows.Forms.Button
    Friend WithEvents btnSHOW0 As System.Windows.Forms.Button
    Friend WithEvents btnSHOW1 As System.Windows.Forms.Button
    Friend WithEvents btnSHOW2 As System.Windows.Forms.Button
    Friend WithEvents lvDEBTORS1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnSHOW3 As System.Windows.Forms.Button
    Friend WithEvents lvMARGE1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnSHOW4 As System.Windows.Forms.Button
    Friend WithEvents lvITEMS1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkSHOW_DETAIL1 As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
End Class
