<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmPassw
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
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents _txt_2 As System.Windows.Forms.TextBox
	Public WithEvents _txt_1 As System.Windows.Forms.TextBox
	Public WithEvents _txt_0 As System.Windows.Forms.TextBox
	Public WithEvents _lbl_2 As System.Windows.Forms.Label
	Public WithEvents _lbl_0 As System.Windows.Forms.Label
	Public WithEvents _lbl_1 As System.Windows.Forms.Label
	Public WithEvents lbl As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents txt As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPassw))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Command1 = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me._txt_2 = New System.Windows.Forms.TextBox
		Me._txt_1 = New System.Windows.Forms.TextBox
		Me._txt_0 = New System.Windows.Forms.TextBox
		Me._lbl_2 = New System.Windows.Forms.Label
		Me._lbl_0 = New System.Windows.Forms.Label
		Me._lbl_1 = New System.Windows.Forms.Label
		Me.lbl = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.txt = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		CType(Me.lbl, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txt, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Form4"
		Me.ClientSize = New System.Drawing.Size(327, 122)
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
		Me.Name = "frmPassw"
		Me.Command1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Command1.Text = "Cancel"
		Me.Command1.Size = New System.Drawing.Size(93, 20)
		Me.Command1.Location = New System.Drawing.Point(219, 94)
		Me.Command1.TabIndex = 7
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.CausesValidation = True
		Me.Command1.Enabled = True
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.TabStop = True
		Me.Command1.Name = "Command1"
		Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdOK.Text = "OK"
		Me.cmdOK.Size = New System.Drawing.Size(93, 20)
		Me.cmdOK.Location = New System.Drawing.Point(118, 94)
		Me.cmdOK.TabIndex = 6
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.CausesValidation = True
		Me.cmdOK.Enabled = True
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.TabStop = True
		Me.cmdOK.Name = "cmdOK"
		Me._txt_2.AutoSize = False
		Me._txt_2.Size = New System.Drawing.Size(198, 23)
		Me._txt_2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me._txt_2.Location = New System.Drawing.Point(112, 61)
		Me._txt_2.MaxLength = 10
		Me._txt_2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me._txt_2.TabIndex = 5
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
		Me._txt_1.Size = New System.Drawing.Size(198, 23)
		Me._txt_1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me._txt_1.Location = New System.Drawing.Point(112, 36)
		Me._txt_1.MaxLength = 10
		Me._txt_1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me._txt_1.TabIndex = 4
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
		Me._txt_0.Size = New System.Drawing.Size(198, 23)
		Me._txt_0.Location = New System.Drawing.Point(112, 10)
		Me._txt_0.MaxLength = 10
		Me._txt_0.TabIndex = 3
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
		Me._lbl_2.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lbl_2.Text = "New password:"
		Me._lbl_2.Size = New System.Drawing.Size(81, 18)
		Me._lbl_2.Location = New System.Drawing.Point(24, 65)
		Me._lbl_2.TabIndex = 2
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
		Me._lbl_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lbl_0.Text = "User:"
		Me._lbl_0.Size = New System.Drawing.Size(81, 18)
		Me._lbl_0.Location = New System.Drawing.Point(24, 12)
		Me._lbl_0.TabIndex = 1
		Me._lbl_0.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_0.Enabled = True
		Me._lbl_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_0.UseMnemonic = True
		Me._lbl_0.Visible = True
		Me._lbl_0.AutoSize = False
		Me._lbl_0.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._lbl_0.Name = "_lbl_0"
		Me._lbl_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me._lbl_1.Text = "Old password:"
		Me._lbl_1.Size = New System.Drawing.Size(81, 18)
		Me._lbl_1.Location = New System.Drawing.Point(24, 38)
		Me._lbl_1.TabIndex = 0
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
		Me.Controls.Add(Command1)
		Me.Controls.Add(cmdOK)
		Me.Controls.Add(_txt_2)
		Me.Controls.Add(_txt_1)
		Me.Controls.Add(_txt_0)
		Me.Controls.Add(_lbl_2)
		Me.Controls.Add(_lbl_0)
		Me.Controls.Add(_lbl_1)
		Me.lbl.SetIndex(_lbl_2, CType(2, Short))
		Me.lbl.SetIndex(_lbl_0, CType(0, Short))
		Me.lbl.SetIndex(_lbl_1, CType(1, Short))
		Me.txt.SetIndex(_txt_2, CType(2, Short))
		Me.txt.SetIndex(_txt_1, CType(1, Short))
		Me.txt.SetIndex(_txt_0, CType(0, Short))
		CType(Me.txt, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lbl, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
