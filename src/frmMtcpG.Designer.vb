<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMTCPG
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _txt_2 As System.Windows.Forms.TextBox
	Public WithEvents _txt_1 As System.Windows.Forms.TextBox
	Public WithEvents _txt_0 As System.Windows.Forms.TextBox
	Public WithEvents cmbSlave As System.Windows.Forms.ComboBox
	Public WithEvents cmbMaster As System.Windows.Forms.ComboBox
	Public WithEvents cmdSave As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents _lbl_2 As System.Windows.Forms.Label
	Public WithEvents _lbl_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_6 As System.Windows.Forms.Label
	Public WithEvents _Label1_5 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lbl As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents txt As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMTCPG))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._txt_2 = New System.Windows.Forms.TextBox
        Me._txt_1 = New System.Windows.Forms.TextBox
        Me._txt_0 = New System.Windows.Forms.TextBox
        Me.cmbSlave = New System.Windows.Forms.ComboBox
        Me.cmbMaster = New System.Windows.Forms.ComboBox
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me._lbl_2 = New System.Windows.Forms.Label
        Me._lbl_1 = New System.Windows.Forms.Label
        Me._Label1_6 = New System.Windows.Forms.Label
        Me._Label1_5 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lbl = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txt = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Modbus TCP General settings.."
        Me.ClientSize = New System.Drawing.Size(346, 196)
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
        Me.Name = "frmMTCPG"
        Me._txt_2.AutoSize = False
        Me._txt_2.Size = New System.Drawing.Size(108, 23)
        Me._txt_2.Location = New System.Drawing.Point(225, 129)
        Me._txt_2.MaxLength = 5
        Me._txt_2.TabIndex = 10
        Me._txt_2.Tag = "3"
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
        Me._txt_2.Multiline = False
        Me._txt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._txt_2.TabStop = True
        Me._txt_2.Visible = True
        Me._txt_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._txt_2.Name = "_txt_2"
        Me._txt_1.AutoSize = False
        Me._txt_1.Size = New System.Drawing.Size(108, 23)
        Me._txt_1.Location = New System.Drawing.Point(226, 104)
        Me._txt_1.MaxLength = 5
        Me._txt_1.TabIndex = 8
        Me._txt_1.Tag = "3"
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
        Me._txt_1.Multiline = False
        Me._txt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._txt_1.TabStop = True
        Me._txt_1.Visible = True
        Me._txt_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._txt_1.Name = "_txt_1"
        Me._txt_0.AutoSize = False
        Me._txt_0.Size = New System.Drawing.Size(108, 23)
        Me._txt_0.Location = New System.Drawing.Point(227, 63)
        Me._txt_0.MaxLength = 5
        Me._txt_0.TabIndex = 7
        Me._txt_0.Tag = "3"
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
        Me._txt_0.Multiline = False
        Me._txt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_0.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._txt_0.TabStop = True
        Me._txt_0.Visible = True
        Me._txt_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._txt_0.Name = "_txt_0"
        Me.cmbSlave.Size = New System.Drawing.Size(107, 21)
        Me.cmbSlave.Location = New System.Drawing.Point(227, 35)
        Me.cmbSlave.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSlave.TabIndex = 6
        Me.cmbSlave.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSlave.CausesValidation = True
        Me.cmbSlave.Enabled = True
        Me.cmbSlave.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbSlave.IntegralHeight = True
        Me.cmbSlave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSlave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSlave.Sorted = False
        Me.cmbSlave.TabStop = True
        Me.cmbSlave.Visible = True
        Me.cmbSlave.Name = "cmbSlave"
        Me.cmbMaster.Size = New System.Drawing.Size(107, 21)
        Me.cmbMaster.Location = New System.Drawing.Point(227, 11)
        Me.cmbMaster.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMaster.TabIndex = 5
        Me.cmbMaster.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMaster.CausesValidation = True
        Me.cmbMaster.Enabled = True
        Me.cmbMaster.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMaster.IntegralHeight = True
        Me.cmbMaster.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMaster.Sorted = False
        Me.cmbMaster.TabStop = True
        Me.cmbMaster.Visible = True
        Me.cmbMaster.Name = "cmbMaster"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdSave.Text = "Save"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.Location = New System.Drawing.Point(176, 163)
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
        Me.cmdCancel.Location = New System.Drawing.Point(257, 164)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.CausesValidation = True
        Me.cmdCancel.Enabled = True
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.TabStop = True
        Me.cmdCancel.Name = "cmdCancel"
        Me._lbl_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lbl_2.Text = "Udp Timeout time (Multiple of basetime):"
        Me._lbl_2.Size = New System.Drawing.Size(212, 23)
        Me._lbl_2.Location = New System.Drawing.Point(6, 132)
        Me._lbl_2.TabIndex = 11
        Me._lbl_2.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_2.Enabled = True
        Me._lbl_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_2.UseMnemonic = True
        Me._lbl_2.Visible = True
        Me._lbl_2.AutoSize = False
        Me._lbl_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lbl_2.Name = "_lbl_2"
        Me._lbl_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lbl_1.Text = "Udp Query time (Multiple of basetime):"
        Me._lbl_1.Size = New System.Drawing.Size(212, 23)
        Me._lbl_1.Location = New System.Drawing.Point(7, 107)
        Me._lbl_1.TabIndex = 9
        Me._lbl_1.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_1.Enabled = True
        Me._lbl_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_1.UseMnemonic = True
        Me._lbl_1.Visible = True
        Me._lbl_1.AutoSize = False
        Me._lbl_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lbl_1.Name = "_lbl_1"
        Me._Label1_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Label1_6.Text = "Enable MODBUS TCP Master:"
        Me._Label1_6.Size = New System.Drawing.Size(212, 15)
        Me._Label1_6.Location = New System.Drawing.Point(10, 12)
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
        Me._Label1_5.Text = "Enable MODBUS TCP Slave:"
        Me._Label1_5.Size = New System.Drawing.Size(212, 22)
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
        Me._Label1_0.Text = "TCP Query time [ms]:"
        Me._Label1_0.Size = New System.Drawing.Size(212, 23)
        Me._Label1_0.Location = New System.Drawing.Point(10, 67)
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
        Me.Controls.Add(_txt_2)
        Me.Controls.Add(_txt_1)
        Me.Controls.Add(_txt_0)
        Me.Controls.Add(cmbSlave)
        Me.Controls.Add(cmbMaster)
        Me.Controls.Add(cmdSave)
        Me.Controls.Add(cmdCancel)
        Me.Controls.Add(_lbl_2)
        Me.Controls.Add(_lbl_1)
        Me.Controls.Add(_Label1_6)
        Me.Controls.Add(_Label1_5)
        Me.Controls.Add(_Label1_0)
        Me.Label1.SetIndex(_Label1_6, CType(6, Short))
        Me.Label1.SetIndex(_Label1_5, CType(5, Short))
        Me.Label1.SetIndex(_Label1_0, CType(0, Short))
        Me.lbl.SetIndex(_lbl_2, CType(2, Short))
        Me.lbl.SetIndex(_lbl_1, CType(1, Short))
        Me.txt.SetIndex(_txt_2, CType(2, Short))
        Me.txt.SetIndex(_txt_1, CType(1, Short))
        Me.txt.SetIndex(_txt_0, CType(0, Short))
        CType(Me.txt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
