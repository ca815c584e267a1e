<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelPr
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
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents _txtOld_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtOld_0 As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents txtOld As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSelPr))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Command2 = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me._txtOld_1 = New System.Windows.Forms.TextBox
		Me._txtOld_0 = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.txtOld = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		CType(Me.txtOld, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Select programnumber"
		Me.ClientSize = New System.Drawing.Size(382, 102)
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
		Me.Name = "frmSelPr"
		Me.Command2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Command2.Text = "Cancel"
		Me.Command2.Size = New System.Drawing.Size(75, 26)
		Me.Command2.Location = New System.Drawing.Point(147, 69)
		Me.Command2.TabIndex = 5
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.CausesValidation = True
		Me.Command2.Enabled = True
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.TabStop = True
		Me.Command2.Name = "Command2"
		Me.Command1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Command1.Text = "OK"
		Me.Command1.Size = New System.Drawing.Size(75, 26)
		Me.Command1.Location = New System.Drawing.Point(61, 69)
		Me.Command1.TabIndex = 4
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.CausesValidation = True
		Me.Command1.Enabled = True
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.TabStop = True
		Me.Command1.Name = "Command1"
		Me._txtOld_1.AutoSize = False
		Me._txtOld_1.Size = New System.Drawing.Size(64, 19)
		Me._txtOld_1.Location = New System.Drawing.Point(198, 38)
		Me._txtOld_1.MaxLength = 3
		Me._txtOld_1.TabIndex = 1
		Me._txtOld_1.Text = "Text1"
		Me._txtOld_1.AcceptsReturn = True
		Me._txtOld_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me._txtOld_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtOld_1.CausesValidation = True
		Me._txtOld_1.Enabled = True
		Me._txtOld_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtOld_1.HideSelection = True
		Me._txtOld_1.ReadOnly = False
		Me._txtOld_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtOld_1.Multiline = False
		Me._txtOld_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtOld_1.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me._txtOld_1.TabStop = True
		Me._txtOld_1.Visible = True
		Me._txtOld_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._txtOld_1.Name = "_txtOld_1"
		Me._txtOld_0.AutoSize = False
		Me._txtOld_0.Size = New System.Drawing.Size(64, 19)
		Me._txtOld_0.Location = New System.Drawing.Point(198, 15)
		Me._txtOld_0.MaxLength = 3
		Me._txtOld_0.TabIndex = 0
		Me._txtOld_0.Text = "Text1"
		Me._txtOld_0.AcceptsReturn = True
		Me._txtOld_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me._txtOld_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtOld_0.CausesValidation = True
		Me._txtOld_0.Enabled = True
		Me._txtOld_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtOld_0.HideSelection = True
		Me._txtOld_0.ReadOnly = False
		Me._txtOld_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtOld_0.Multiline = False
		Me._txtOld_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtOld_0.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me._txtOld_0.TabStop = True
		Me._txtOld_0.Visible = True
		Me._txtOld_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._txtOld_0.Name = "_txtOld_0"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label2.Text = "New programnumber (1--255):"
		Me.Label2.Size = New System.Drawing.Size(188, 18)
		Me.Label2.Location = New System.Drawing.Point(4, 40)
		Me.Label2.TabIndex = 3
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
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label1.Text = "Programnumber to include (1--255):"
		Me.Label1.Size = New System.Drawing.Size(188, 18)
		Me.Label1.Location = New System.Drawing.Point(4, 16)
		Me.Label1.TabIndex = 2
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
		Me.Controls.Add(Command2)
		Me.Controls.Add(Command1)
		Me.Controls.Add(_txtOld_1)
		Me.Controls.Add(_txtOld_0)
		Me.Controls.Add(Label2)
		Me.Controls.Add(Label1)
		Me.txtOld.SetIndex(_txtOld_1, CType(1, Short))
		Me.txtOld.SetIndex(_txtOld_0, CType(0, Short))
		CType(Me.txtOld, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
