<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMTCPQ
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
	Public WithEvents cmbProt As System.Windows.Forms.ComboBox
	Public WithEvents _txt_4 As System.Windows.Forms.TextBox
	Public WithEvents _txt_3 As System.Windows.Forms.TextBox
	Public WithEvents _txt_2 As System.Windows.Forms.TextBox
	Public WithEvents _txt_1 As System.Windows.Forms.TextBox
	Public WithEvents _txt_0 As System.Windows.Forms.TextBox
	Public WithEvents cmbFunc As System.Windows.Forms.ComboBox
	Public WithEvents cmdSave As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents _lbl_4 As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_6 As System.Windows.Forms.Label
	Public WithEvents _Label1_5 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lbl As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents txt As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMTCPQ))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmbProt = New System.Windows.Forms.ComboBox
		Me._txt_4 = New System.Windows.Forms.TextBox
		Me._txt_3 = New System.Windows.Forms.TextBox
		Me._txt_2 = New System.Windows.Forms.TextBox
		Me._txt_1 = New System.Windows.Forms.TextBox
		Me._txt_0 = New System.Windows.Forms.TextBox
		Me.cmbFunc = New System.Windows.Forms.ComboBox
		Me.cmdSave = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me._lbl_4 = New System.Windows.Forms.Label
		Me._Label1_3 = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_6 = New System.Windows.Forms.Label
		Me._Label1_5 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.lbl = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.txt = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lbl, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txt, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Modbus TCP General settings.."
		Me.ClientSize = New System.Drawing.Size(247, 234)
		Me.Location = New System.Drawing.Point(3, 25)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmMTCPQ"
		Me.cmbProt.Size = New System.Drawing.Size(98, 21)
		Me.cmbProt.Location = New System.Drawing.Point(122, 167)
		Me.cmbProt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbProt.TabIndex = 14
		Me.cmbProt.BackColor = System.Drawing.SystemColors.Window
		Me.cmbProt.CausesValidation = True
		Me.cmbProt.Enabled = True
		Me.cmbProt.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbProt.IntegralHeight = True
		Me.cmbProt.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbProt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbProt.Sorted = False
		Me.cmbProt.TabStop = True
		Me.cmbProt.Visible = True
		Me.cmbProt.Name = "cmbProt"
		Me._txt_4.AutoSize = False
		Me._txt_4.Size = New System.Drawing.Size(93, 23)
		Me._txt_4.Location = New System.Drawing.Point(125, 141)
		Me._txt_4.MaxLength = 5
		Me._txt_4.TabIndex = 13
		Me._txt_4.Tag = "3"
		Me._txt_4.Text = "Text1"
		Me._txt_4.AcceptsReturn = True
		Me._txt_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me._txt_4.BackColor = System.Drawing.SystemColors.Window
		Me._txt_4.CausesValidation = True
		Me._txt_4.Enabled = True
		Me._txt_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txt_4.HideSelection = True
		Me._txt_4.ReadOnly = False
		Me._txt_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txt_4.MultiLine = False
		Me._txt_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txt_4.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me._txt_4.TabStop = True
		Me._txt_4.Visible = True
		Me._txt_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._txt_4.Name = "_txt_4"
		Me._txt_3.AutoSize = False
		Me._txt_3.Size = New System.Drawing.Size(93, 23)
		Me._txt_3.Location = New System.Drawing.Point(125, 114)
		Me._txt_3.MaxLength = 5
		Me._txt_3.TabIndex = 12
		Me._txt_3.Tag = "3"
		Me._txt_3.Text = "Text1"
		Me._txt_3.AcceptsReturn = True
		Me._txt_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me._txt_3.BackColor = System.Drawing.SystemColors.Window
		Me._txt_3.CausesValidation = True
		Me._txt_3.Enabled = True
		Me._txt_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txt_3.HideSelection = True
		Me._txt_3.ReadOnly = False
		Me._txt_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txt_3.MultiLine = False
		Me._txt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txt_3.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me._txt_3.TabStop = True
		Me._txt_3.Visible = True
		Me._txt_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._txt_3.Name = "_txt_3"
		Me._txt_2.AutoSize = False
		Me._txt_2.Size = New System.Drawing.Size(93, 23)
		Me._txt_2.Location = New System.Drawing.Point(125, 87)
		Me._txt_2.MaxLength = 5
		Me._txt_2.TabIndex = 11
		Me._txt_2.Tag = "2"
		Me._txt_2.Text = "Text1"
		Me._txt_2.AcceptsReturn = True
		Me._txt_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me._txt_2.BackColor = System.Drawing.SystemColors.Window
		Me._txt_2.CausesValidation = True
		Me._txt_2.Enabled = True
		Me._txt_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txt_2.HideSelection = True
		Me._txt_2.ReadOnly = False
		Me._txt_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txt_2.MultiLine = False
		Me._txt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txt_2.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me._txt_2.TabStop = True
		Me._txt_2.Visible = True
		Me._txt_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._txt_2.Name = "_txt_2"
		Me._txt_1.AutoSize = False
		Me._txt_1.Size = New System.Drawing.Size(93, 23)
		Me._txt_1.Location = New System.Drawing.Point(125, 61)
		Me._txt_1.MaxLength = 5
		Me._txt_1.TabIndex = 10
		Me._txt_1.Tag = "1"
		Me._txt_1.Text = "Text1"
		Me._txt_1.AcceptsReturn = True
		Me._txt_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me._txt_1.BackColor = System.Drawing.SystemColors.Window
		Me._txt_1.CausesValidation = True
		Me._txt_1.Enabled = True
		Me._txt_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txt_1.HideSelection = True
		Me._txt_1.ReadOnly = False
		Me._txt_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txt_1.MultiLine = False
		Me._txt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txt_1.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me._txt_1.TabStop = True
		Me._txt_1.Visible = True
		Me._txt_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._txt_1.Name = "_txt_1"
		Me._txt_0.AutoSize = False
		Me._txt_0.Size = New System.Drawing.Size(93, 23)
		Me._txt_0.Location = New System.Drawing.Point(125, 9)
		Me._txt_0.MaxLength = 5
		Me._txt_0.TabIndex = 6
		Me._txt_0.Tag = "0"
		Me._txt_0.Text = "Text1"
		Me._txt_0.AcceptsReturn = True
		Me._txt_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me._txt_0.BackColor = System.Drawing.SystemColors.Window
		Me._txt_0.CausesValidation = True
		Me._txt_0.Enabled = True
		Me._txt_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txt_0.HideSelection = True
		Me._txt_0.ReadOnly = False
		Me._txt_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txt_0.MultiLine = False
		Me._txt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txt_0.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me._txt_0.TabStop = True
		Me._txt_0.Visible = True
		Me._txt_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._txt_0.Name = "_txt_0"
		Me.cmbFunc.Size = New System.Drawing.Size(98, 21)
		Me.cmbFunc.Location = New System.Drawing.Point(125, 36)
		Me.cmbFunc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFunc.TabIndex = 5
		Me.cmbFunc.BackColor = System.Drawing.SystemColors.Window
		Me.cmbFunc.CausesValidation = True
		Me.cmbFunc.Enabled = True
		Me.cmbFunc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbFunc.IntegralHeight = True
		Me.cmbFunc.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbFunc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbFunc.Sorted = False
		Me.cmbFunc.TabStop = True
		Me.cmbFunc.Visible = True
		Me.cmbFunc.Name = "cmbFunc"
		Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdSave.Text = "Save"
		Me.cmdSave.Size = New System.Drawing.Size(75, 23)
		Me.cmdSave.Location = New System.Drawing.Point(53, 201)
		Me.cmdSave.TabIndex = 1
		Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSave.CausesValidation = True
		Me.cmdSave.Enabled = True
		Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSave.TabStop = True
		Me.cmdSave.Name = "cmdSave"
		Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
		Me.cmdCancel.Location = New System.Drawing.Point(136, 200)
		Me.cmdCancel.TabIndex = 0
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.CausesValidation = True
		Me.cmdCancel.Enabled = True
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.TabStop = True
		Me.cmdCancel.Name = "cmdCancel"
		Me._lbl_4.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lbl_4.Text = "Protocol type:"
		Me._lbl_4.Size = New System.Drawing.Size(104, 23)
		Me._lbl_4.Location = New System.Drawing.Point(7, 170)
		Me._lbl_4.TabIndex = 15
		Me._lbl_4.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_4.Enabled = True
		Me._lbl_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_4.UseMnemonic = True
		Me._lbl_4.Visible = True
		Me._lbl_4.AutoSize = False
		Me._lbl_4.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._lbl_4.Name = "_lbl_4"
		Me._Label1_3.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._Label1_3.Text = "Signal number:"
		Me._Label1_3.Size = New System.Drawing.Size(104, 23)
		Me._Label1_3.Location = New System.Drawing.Point(10, 139)
		Me._Label1_3.TabIndex = 9
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Enabled = True
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.UseMnemonic = True
		Me._Label1_3.Visible = True
		Me._Label1_3.AutoSize = False
		Me._Label1_3.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._Label1_2.Text = "Pac number:"
		Me._Label1_2.Size = New System.Drawing.Size(104, 23)
		Me._Label1_2.Location = New System.Drawing.Point(10, 114)
		Me._Label1_2.TabIndex = 8
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Enabled = True
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.UseMnemonic = True
		Me._Label1_2.Visible = True
		Me._Label1_2.AutoSize = False
		Me._Label1_2.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._Label1_1.Text = "Number of data:"
		Me._Label1_1.Size = New System.Drawing.Size(104, 23)
		Me._Label1_1.Location = New System.Drawing.Point(10, 89)
		Me._Label1_1.TabIndex = 7
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Enabled = True
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.UseMnemonic = True
		Me._Label1_1.Visible = True
		Me._Label1_1.AutoSize = False
		Me._Label1_1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_6.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._Label1_6.Text = "Host:"
		Me._Label1_6.Size = New System.Drawing.Size(104, 23)
		Me._Label1_6.Location = New System.Drawing.Point(10, 14)
		Me._Label1_6.TabIndex = 4
		Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_6.Enabled = True
		Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_6.UseMnemonic = True
		Me._Label1_6.Visible = True
		Me._Label1_6.AutoSize = False
		Me._Label1_6.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._Label1_6.Name = "_Label1_6"
		Me._Label1_5.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._Label1_5.Text = "Function code:"
		Me._Label1_5.Size = New System.Drawing.Size(104, 23)
		Me._Label1_5.Location = New System.Drawing.Point(10, 39)
		Me._Label1_5.TabIndex = 3
		Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_5.Enabled = True
		Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_5.UseMnemonic = True
		Me._Label1_5.Visible = True
		Me._Label1_5.AutoSize = False
		Me._Label1_5.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._Label1_5.Name = "_Label1_5"
		Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._Label1_0.Text = "Address:"
		Me._Label1_0.Size = New System.Drawing.Size(104, 23)
		Me._Label1_0.Location = New System.Drawing.Point(10, 64)
		Me._Label1_0.TabIndex = 2
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Enabled = True
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.UseMnemonic = True
		Me._Label1_0.Visible = True
		Me._Label1_0.AutoSize = False
		Me._Label1_0.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._Label1_0.Name = "_Label1_0"
		Me.Controls.Add(cmbProt)
		Me.Controls.Add(_txt_4)
		Me.Controls.Add(_txt_3)
		Me.Controls.Add(_txt_2)
		Me.Controls.Add(_txt_1)
		Me.Controls.Add(_txt_0)
		Me.Controls.Add(cmbFunc)
		Me.Controls.Add(cmdSave)
		Me.Controls.Add(cmdCancel)
		Me.Controls.Add(_lbl_4)
		Me.Controls.Add(_Label1_3)
		Me.Controls.Add(_Label1_2)
		Me.Controls.Add(_Label1_1)
		Me.Controls.Add(_Label1_6)
		Me.Controls.Add(_Label1_5)
		Me.Controls.Add(_Label1_0)
		Me.Label1.SetIndex(_Label1_3, CType(3, Short))
		Me.Label1.SetIndex(_Label1_2, CType(2, Short))
		Me.Label1.SetIndex(_Label1_1, CType(1, Short))
		Me.Label1.SetIndex(_Label1_6, CType(6, Short))
		Me.Label1.SetIndex(_Label1_5, CType(5, Short))
		Me.Label1.SetIndex(_Label1_0, CType(0, Short))
		Me.lbl.SetIndex(_lbl_4, CType(4, Short))
		Me.txt.SetIndex(_txt_4, CType(4, Short))
		Me.txt.SetIndex(_txt_3, CType(3, Short))
		Me.txt.SetIndex(_txt_2, CType(2, Short))
		Me.txt.SetIndex(_txt_1, CType(1, Short))
		Me.txt.SetIndex(_txt_0, CType(0, Short))
		CType(Me.txt, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lbl, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
