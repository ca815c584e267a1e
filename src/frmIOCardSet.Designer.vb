Option Strict On
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmIOCardSet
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
    Public WithEvents _cmb_1 As System.Windows.Forms.ComboBox
    Public WithEvents _cmb_0 As System.Windows.Forms.ComboBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents _Label1_5 As System.Windows.Forms.Label
    Public WithEvents _Label1_6 As System.Windows.Forms.Label
    Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents cmb As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmIOCardSet))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me._cmb_1 = New System.Windows.Forms.ComboBox()
        Me._cmb_0 = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me._Label1_5 = New System.Windows.Forms.Label()
        Me._Label1_6 = New System.Windows.Forms.Label()
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me.cmb = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(components)
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "I/O Card settings"
        Me.ClientSize = New System.Drawing.Size(295, 154)
        Me.Location = New System.Drawing.Point(3, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmIOCardSet"
        Me._cmb_1.Size = New System.Drawing.Size(133, 21)
        Me._cmb_1.Location = New System.Drawing.Point(141, 49)
        Me._cmb_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_1.TabIndex = 5
        Me._cmb_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_1.CausesValidation = True
        Me._cmb_1.Enabled = True
        Me._cmb_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmb_1.IntegralHeight = True
        Me._cmb_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_1.Sorted = False
        Me._cmb_1.TabStop = True
        Me._cmb_1.Visible = True
        Me._cmb_1.Name = "_cmb_1"
        Me._cmb_0.Size = New System.Drawing.Size(133, 21)
        Me._cmb_0.Location = New System.Drawing.Point(141, 15)
        Me._cmb_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_0.TabIndex = 4
        Me._cmb_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_0.CausesValidation = True
        Me._cmb_0.Enabled = True
        Me._cmb_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmb_0.IntegralHeight = True
        Me._cmb_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_0.Sorted = False
        Me._cmb_0.TabStop = True
        Me._cmb_0.Visible = True
        Me._cmb_0.Name = "_cmb_0"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.Location = New System.Drawing.Point(156, 115)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.CausesValidation = True
        Me.cmdCancel.Enabled = True
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.TabStop = True
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdSave.Text = "Save"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.Location = New System.Drawing.Point(58, 116)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.CausesValidation = True
        Me.cmdSave.Enabled = True
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.TabStop = True
        Me.cmdSave.Name = "cmdSave"
        Me._Label1_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Label1_5.Text = "Card used:"
        Me._Label1_5.Size = New System.Drawing.Size(79, 35)
        Me._Label1_5.Location = New System.Drawing.Point(40, 52)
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
        Me._Label1_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Label1_6.Text = "Card type:"
        Me._Label1_6.Size = New System.Drawing.Size(85, 35)
        Me._Label1_6.Location = New System.Drawing.Point(34, 16)
        Me._Label1_6.TabIndex = 2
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
        Me.Controls.Add(_cmb_1)
        Me.Controls.Add(_cmb_0)
        Me.Controls.Add(cmdCancel)
        Me.Controls.Add(cmdSave)
        Me.Controls.Add(_Label1_5)
        Me.Controls.Add(_Label1_6)
        Me.Label1.SetIndex(_Label1_5, CType(5, Short))
        Me.Label1.SetIndex(_Label1_6, CType(6, Short))
        Me.cmb.SetIndex(_cmb_1, CType(1, Short))
        Me.cmb.SetIndex(_cmb_0, CType(0, Short))
        CType(Me.cmb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
