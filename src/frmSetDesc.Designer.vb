<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetDesc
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
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents _txt_1 As System.Windows.Forms.TextBox
	Public WithEvents _txt_0 As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents txt As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSetDesc))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me._txt_1 = New System.Windows.Forms.TextBox()
		Me._txt_0 = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.txt = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		CType(Me.txt, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Form1"
		Me.ClientSize = New System.Drawing.Size(355, 90)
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
		Me.Name = "frmSetDesc"
		Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.Size = New System.Drawing.Size(57, 26)
		Me.cmdCancel.Location = New System.Drawing.Point(288, 57)
		Me.cmdCancel.TabIndex = 5
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.CausesValidation = True
		Me.cmdCancel.Enabled = True
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.TabStop = True
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdOK.Text = "OK"
		Me.cmdOK.Size = New System.Drawing.Size(65, 26)
		Me.cmdOK.Location = New System.Drawing.Point(219, 57)
		Me.cmdOK.TabIndex = 4
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.CausesValidation = True
		Me.cmdOK.Enabled = True
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.TabStop = True
		Me.cmdOK.Name = "cmdOK"
		Me._txt_1.AutoSize = False
		Me._txt_1.Size = New System.Drawing.Size(271, 19)
		Me._txt_1.Location = New System.Drawing.Point(73, 33)
		Me._txt_1.TabIndex = 1
		Me._txt_1.Text = "Text1"
		Me._txt_1.AcceptsReturn = True
		Me._txt_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me._txt_1.BackColor = System.Drawing.SystemColors.Window
		Me._txt_1.CausesValidation = True
		Me._txt_1.Enabled = True
		Me._txt_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txt_1.HideSelection = True
		Me._txt_1.ReadOnly = False
		Me._txt_1.MaxLength = 0
		Me._txt_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txt_1.MultiLine = False
		Me._txt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txt_1.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me._txt_1.TabStop = True
		Me._txt_1.Visible = True
		Me._txt_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._txt_1.Name = "_txt_1"
		Me._txt_0.AutoSize = False
		Me._txt_0.Size = New System.Drawing.Size(271, 19)
		Me._txt_0.Location = New System.Drawing.Point(72, 7)
		Me._txt_0.TabIndex = 0
		Me._txt_0.Text = "Text1"
		Me._txt_0.AcceptsReturn = True
		Me._txt_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me._txt_0.BackColor = System.Drawing.SystemColors.Window
		Me._txt_0.CausesValidation = True
		Me._txt_0.Enabled = True
		Me._txt_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txt_0.HideSelection = True
		Me._txt_0.ReadOnly = False
		Me._txt_0.MaxLength = 0
		Me._txt_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txt_0.MultiLine = False
		Me._txt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txt_0.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me._txt_0.TabStop = True
		Me._txt_0.Visible = True
		Me._txt_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._txt_0.Name = "_txt_0"
		Me.Label2.Text = "Description:"
		Me.Label2.Size = New System.Drawing.Size(86, 19)
		Me.Label2.Location = New System.Drawing.Point(12, 36)
		Me.Label2.TabIndex = 3
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Enabled = True
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.UseMnemonic = True
		Me.Label2.Visible = True
		Me.Label2.AutoSize = False
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label2.Name = "Label2"
		Me.Label1.Text = "Tagname:"
		Me.Label1.Size = New System.Drawing.Size(86, 19)
		Me.Label1.Location = New System.Drawing.Point(12, 8)
		Me.Label1.TabIndex = 2
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Enabled = True
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.UseMnemonic = True
		Me.Label1.Visible = True
		Me.Label1.AutoSize = False
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label1.Name = "Label1"
		Me.Controls.Add(cmdCancel)
		Me.Controls.Add(cmdOK)
		Me.Controls.Add(_txt_1)
		Me.Controls.Add(_txt_0)
		Me.Controls.Add(Label2)
		Me.Controls.Add(Label1)
		Me.txt.SetIndex(_txt_1, CType(1, Short))
		Me.txt.SetIndex(_txt_0, CType(0, Short))
		CType(Me.txt, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
