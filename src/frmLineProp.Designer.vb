<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLineProp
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
	Public WithEvents chkInv As System.Windows.Forms.CheckBox
    Public WithEvents chkLoop As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLineProp))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.Command1 = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.chkInv = New System.Windows.Forms.CheckBox
        Me.chkLoop = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Line props"
        Me.ClientSize = New System.Drawing.Size(128, 103)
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
        Me.Name = "frmLineProp"
        Me.Command1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Command1.Text = "Cancel"
        Me.Command1.Size = New System.Drawing.Size(56, 21)
        Me.Command1.Location = New System.Drawing.Point(68, 77)
        Me.Command1.TabIndex = 3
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
        Me.cmdOK.Size = New System.Drawing.Size(56, 21)
        Me.cmdOK.Location = New System.Drawing.Point(5, 77)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.CausesValidation = True
        Me.cmdOK.Enabled = True
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.TabStop = True
        Me.cmdOK.Name = "cmdOK"
        Me.chkInv.Text = "Inv"
        Me.chkInv.Size = New System.Drawing.Size(75, 17)
        Me.chkInv.Location = New System.Drawing.Point(8, 36)
        Me.chkInv.TabIndex = 1
        Me.chkInv.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInv.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkInv.BackColor = System.Drawing.SystemColors.Control
        Me.chkInv.CausesValidation = True
        Me.chkInv.Enabled = True
        Me.chkInv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInv.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkInv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInv.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkInv.TabStop = True
        Me.chkInv.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkInv.Visible = True
        Me.chkInv.Name = "chkInv"
        Me.chkLoop.Text = "Loop"
        Me.chkLoop.Size = New System.Drawing.Size(75, 17)
        Me.chkLoop.Location = New System.Drawing.Point(8, 16)
        Me.chkLoop.TabIndex = 0
        Me.chkLoop.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLoop.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkLoop.BackColor = System.Drawing.SystemColors.Control
        Me.chkLoop.CausesValidation = True
        Me.chkLoop.Enabled = True
        Me.chkLoop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLoop.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLoop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLoop.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkLoop.TabStop = True
        Me.chkLoop.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkLoop.Visible = True
        Me.chkLoop.Name = "chkLoop"
        Me.Controls.Add(Command1)
        Me.Controls.Add(cmdOK)
        Me.Controls.Add(chkInv)
        Me.Controls.Add(chkLoop)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class
