<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents chkMessLog As System.Windows.Forms.CheckBox
    Public WithEvents _opt_2 As System.Windows.Forms.RadioButton
    Public WithEvents _opt_1 As System.Windows.Forms.RadioButton
    Public WithEvents _opt_0 As System.Windows.Forms.RadioButton
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents chkOld As System.Windows.Forms.CheckBox
    Public WithEvents opt As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSettings))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkMessLog = New System.Windows.Forms.CheckBox()
        Me._opt_2 = New System.Windows.Forms.RadioButton()
        Me._opt_1 = New System.Windows.Forms.RadioButton()
        Me._opt_0 = New System.Windows.Forms.RadioButton()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.chkOld = New System.Windows.Forms.CheckBox()
        Me.opt = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        CType(Me.opt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Settings"
        Me.ClientSize = New System.Drawing.Size(287, 215)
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
        Me.Name = "frmSettings"
        Me.chkMessLog.Text = "Enable message logging"
        Me.chkMessLog.Size = New System.Drawing.Size(201, 19)
        Me.chkMessLog.Location = New System.Drawing.Point(12, 40)
        Me.chkMessLog.TabIndex = 6
        Me.chkMessLog.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMessLog.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkMessLog.BackColor = System.Drawing.SystemColors.Control
        Me.chkMessLog.CausesValidation = True
        Me.chkMessLog.Enabled = True
        Me.chkMessLog.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMessLog.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMessLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMessLog.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkMessLog.TabStop = True
        Me.chkMessLog.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkMessLog.Visible = True
        Me.chkMessLog.Name = "chkMessLog"
        Me._opt_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._opt_2.Text = "Use tagname + description in pacreference"
        Me._opt_2.Size = New System.Drawing.Size(189, 32)
        Me._opt_2.Location = New System.Drawing.Point(12, 120)
        Me._opt_2.TabIndex = 5
        Me._opt_2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._opt_2.BackColor = System.Drawing.SystemColors.Control
        Me._opt_2.CausesValidation = True
        Me._opt_2.Enabled = True
        Me._opt_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._opt_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._opt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._opt_2.Appearance = System.Windows.Forms.Appearance.Normal
        Me._opt_2.TabStop = True
        Me._opt_2.Checked = False
        Me._opt_2.Visible = True
        Me._opt_2.Name = "_opt_2"
        Me._opt_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._opt_1.Text = "Use tagname in pacreference"
        Me._opt_1.Size = New System.Drawing.Size(189, 15)
        Me._opt_1.Location = New System.Drawing.Point(12, 100)
        Me._opt_1.TabIndex = 4
        Me._opt_1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._opt_1.BackColor = System.Drawing.SystemColors.Control
        Me._opt_1.CausesValidation = True
        Me._opt_1.Enabled = True
        Me._opt_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._opt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._opt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._opt_1.Appearance = System.Windows.Forms.Appearance.Normal
        Me._opt_1.TabStop = True
        Me._opt_1.Checked = False
        Me._opt_1.Visible = True
        Me._opt_1.Name = "_opt_1"
        Me._opt_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._opt_0.Text = "Use description in pacreference"
        Me._opt_0.Size = New System.Drawing.Size(189, 15)
        Me._opt_0.Location = New System.Drawing.Point(12, 76)
        Me._opt_0.TabIndex = 3
        Me._opt_0.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._opt_0.BackColor = System.Drawing.SystemColors.Control
        Me._opt_0.CausesValidation = True
        Me._opt_0.Enabled = True
        Me._opt_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._opt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._opt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._opt_0.Appearance = System.Windows.Forms.Appearance.Normal
        Me._opt_0.TabStop = True
        Me._opt_0.Checked = False
        Me._opt_0.Visible = True
        Me._opt_0.Name = "_opt_0"
        Me.Command2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Command2.Text = "Cancel"
        Me.Command2.Size = New System.Drawing.Size(76, 20)
        Me.Command2.Location = New System.Drawing.Point(207, 177)
        Me.Command2.TabIndex = 2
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
        Me.Command1.Size = New System.Drawing.Size(76, 20)
        Me.Command1.Location = New System.Drawing.Point(127, 177)
        Me.Command1.TabIndex = 1
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.CausesValidation = True
        Me.Command1.Enabled = True
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.TabStop = True
        Me.Command1.Name = "Command1"
        Me.chkOld.Text = "Enable old Controller compabilitity"
        Me.chkOld.Size = New System.Drawing.Size(201, 19)
        Me.chkOld.Location = New System.Drawing.Point(12, 12)
        Me.chkOld.TabIndex = 0
        Me.chkOld.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOld.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.chkOld.BackColor = System.Drawing.SystemColors.Control
        Me.chkOld.CausesValidation = True
        Me.chkOld.Enabled = True
        Me.chkOld.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOld.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOld.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOld.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkOld.TabStop = True
        Me.chkOld.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkOld.Visible = True
        Me.chkOld.Name = "chkOld"
        Me.Controls.Add(chkMessLog)
        Me.Controls.Add(_opt_2)
        Me.Controls.Add(_opt_1)
        Me.Controls.Add(_opt_0)
        Me.Controls.Add(Command2)
        Me.Controls.Add(Command1)
        Me.Controls.Add(chkOld)
        Me.opt.SetIndex(_opt_2, CType(2, Short))
        Me.opt.SetIndex(_opt_1, CType(1, Short))
        Me.opt.SetIndex(_opt_0, CType(0, Short))
        CType(Me.opt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
