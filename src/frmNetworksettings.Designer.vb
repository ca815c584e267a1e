<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNetworksettings
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdSave As System.Windows.Forms.Button
	Public WithEvents _txt_3 As System.Windows.Forms.TextBox
	Public WithEvents _cmb_0 As System.Windows.Forms.ComboBox
	Public WithEvents _txt_2 As System.Windows.Forms.TextBox
	Public WithEvents _txt_1 As System.Windows.Forms.TextBox
	Public WithEvents _txt_0 As System.Windows.Forms.TextBox
	Public WithEvents _Label1_4 As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents cmb As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
	Public WithEvents txt As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdSave = New System.Windows.Forms.Button
		Me._txt_3 = New System.Windows.Forms.TextBox
		Me._cmb_0 = New System.Windows.Forms.ComboBox
		Me._txt_2 = New System.Windows.Forms.TextBox
		Me._txt_1 = New System.Windows.Forms.TextBox
		Me._txt_0 = New System.Windows.Forms.TextBox
		Me._Label1_4 = New System.Windows.Forms.Label
		Me._Label1_3 = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.cmb = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
		Me.txt = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.txtUnitNumber = New System.Windows.Forms.TextBox
		Me.lblUnitNumber = New System.Windows.Forms.Label
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cmb, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txt, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(153, 196)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
		Me.cmdCancel.TabIndex = 11
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdSave
		'
		Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSave.Location = New System.Drawing.Point(62, 195)
		Me.cmdSave.Name = "cmdSave"
		Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSave.Size = New System.Drawing.Size(75, 23)
		Me.cmdSave.TabIndex = 10
		Me.cmdSave.Text = "Save"
		Me.cmdSave.UseVisualStyleBackColor = False
		'
		'_txt_3
		'
		Me._txt_3.AcceptsReturn = True
		Me._txt_3.BackColor = System.Drawing.SystemColors.Window
		Me._txt_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txt_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txt.SetIndex(Me._txt_3, CType(3, Short))
		Me._txt_3.Location = New System.Drawing.Point(125, 121)
		Me._txt_3.MaxLength = 0
		Me._txt_3.Name = "_txt_3"
		Me._txt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txt_3.Size = New System.Drawing.Size(125, 20)
		Me._txt_3.TabIndex = 8
		Me._txt_3.Tag = "5"
		Me._txt_3.Text = "Text1"
		'
		'_cmb_0
		'
		Me._cmb_0.BackColor = System.Drawing.SystemColors.Window
		Me._cmb_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmb_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmb_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmb.SetIndex(Me._cmb_0, CType(0, Short))
		Me._cmb_0.Location = New System.Drawing.Point(126, 95)
		Me._cmb_0.Name = "_cmb_0"
		Me._cmb_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmb_0.Size = New System.Drawing.Size(128, 21)
		Me._cmb_0.TabIndex = 6
		Me._cmb_0.Tag = "4"
		'
		'_txt_2
		'
		Me._txt_2.AcceptsReturn = True
		Me._txt_2.BackColor = System.Drawing.SystemColors.Window
		Me._txt_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txt_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txt.SetIndex(Me._txt_2, CType(2, Short))
		Me._txt_2.Location = New System.Drawing.Point(125, 66)
		Me._txt_2.MaxLength = 0
		Me._txt_2.Name = "_txt_2"
		Me._txt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txt_2.Size = New System.Drawing.Size(125, 20)
		Me._txt_2.TabIndex = 5
		Me._txt_2.Tag = "3"
		Me._txt_2.Text = "Text1"
		'
		'_txt_1
		'
		Me._txt_1.AcceptsReturn = True
		Me._txt_1.BackColor = System.Drawing.SystemColors.Window
		Me._txt_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txt_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txt.SetIndex(Me._txt_1, CType(1, Short))
		Me._txt_1.Location = New System.Drawing.Point(125, 39)
		Me._txt_1.MaxLength = 0
		Me._txt_1.Name = "_txt_1"
		Me._txt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txt_1.Size = New System.Drawing.Size(125, 20)
		Me._txt_1.TabIndex = 4
		Me._txt_1.Tag = "2"
		Me._txt_1.Text = "Text1"
		'
		'_txt_0
		'
		Me._txt_0.AcceptsReturn = True
		Me._txt_0.BackColor = System.Drawing.SystemColors.Window
		Me._txt_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txt_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txt.SetIndex(Me._txt_0, CType(0, Short))
		Me._txt_0.Location = New System.Drawing.Point(125, 13)
		Me._txt_0.MaxLength = 0
		Me._txt_0.Name = "_txt_0"
		Me._txt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txt_0.Size = New System.Drawing.Size(125, 20)
		Me._txt_0.TabIndex = 3
		Me._txt_0.Tag = "1"
		Me._txt_0.Text = "Text1"
		'
		'_Label1_4
		'
		Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_4, CType(4, Short))
		Me._Label1_4.Location = New System.Drawing.Point(20, 120)
		Me._Label1_4.Name = "_Label1_4"
		Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_4.Size = New System.Drawing.Size(95, 23)
		Me._Label1_4.TabIndex = 9
		Me._Label1_4.Text = "SLIP timeout:"
		Me._Label1_4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_3
		'
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_3, CType(3, Short))
		Me._Label1_3.Location = New System.Drawing.Point(16, 96)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(95, 23)
		Me._Label1_3.TabIndex = 7
		Me._Label1_3.Text = "Enable SLIP:"
		Me._Label1_3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_2
		'
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_2, CType(2, Short))
		Me._Label1_2.Location = New System.Drawing.Point(15, 69)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(95, 23)
		Me._Label1_2.TabIndex = 2
		Me._Label1_2.Text = "Default gateway:"
		Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_1
		'
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
		Me._Label1_1.Location = New System.Drawing.Point(15, 41)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(95, 23)
		Me._Label1_1.TabIndex = 1
		Me._Label1_1.Text = "Net mask:"
		Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_0
		'
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
		Me._Label1_0.Location = New System.Drawing.Point(15, 16)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(95, 23)
		Me._Label1_0.TabIndex = 0
		Me._Label1_0.Text = "IP-Address:"
		Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'txtUnitNumber
		'
		Me.txtUnitNumber.AcceptsReturn = True
		Me.txtUnitNumber.BackColor = System.Drawing.SystemColors.Window
		Me.txtUnitNumber.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtUnitNumber.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtUnitNumber.Location = New System.Drawing.Point(126, 150)
		Me.txtUnitNumber.MaxLength = 0
		Me.txtUnitNumber.Name = "txtUnitNumber"
		Me.txtUnitNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtUnitNumber.Size = New System.Drawing.Size(125, 20)
		Me.txtUnitNumber.TabIndex = 12
		Me.txtUnitNumber.Tag = "8"
		Me.txtUnitNumber.Text = "Text1"
		'
		'lblUnitNumber
		'
		Me.lblUnitNumber.BackColor = System.Drawing.SystemColors.Control
		Me.lblUnitNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblUnitNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblUnitNumber.Location = New System.Drawing.Point(20, 147)
		Me.lblUnitNumber.Name = "lblUnitNumber"
		Me.lblUnitNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblUnitNumber.Size = New System.Drawing.Size(95, 23)
		Me.lblUnitNumber.TabIndex = 13
		Me.lblUnitNumber.Text = "Unit number:"
		Me.lblUnitNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'frmNetworksettings
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(286, 227)
		Me.Controls.Add(Me.lblUnitNumber)
		Me.Controls.Add(Me.txtUnitNumber)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdSave)
		Me.Controls.Add(Me._txt_3)
		Me.Controls.Add(Me._cmb_0)
		Me.Controls.Add(Me._txt_2)
		Me.Controls.Add(Me._txt_1)
		Me.Controls.Add(Me._txt_0)
		Me.Controls.Add(Me._Label1_4)
		Me.Controls.Add(Me._Label1_3)
		Me.Controls.Add(Me._Label1_2)
		Me.Controls.Add(Me._Label1_1)
		Me.Controls.Add(Me._Label1_0)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 25)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmNetworksettings"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Network settings"
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cmb, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txt, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
	Public WithEvents txtUnitNumber As System.Windows.Forms.TextBox
	Public WithEvents lblUnitNumber As System.Windows.Forms.Label
#End Region
End Class
