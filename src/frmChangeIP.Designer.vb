<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeIP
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
	Public WithEvents _txt_1 As System.Windows.Forms.TextBox
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents _txt_0 As System.Windows.Forms.TextBox
	Public WithEvents _Label4_1 As System.Windows.Forms.Label
	Public WithEvents _lbl_2 As System.Windows.Forms.Label
	Public WithEvents _lbl_1 As System.Windows.Forms.Label
	Public WithEvents _lbl_0 As System.Windows.Forms.Label
	Public WithEvents _Label4_0 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label4 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lbl As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents txt As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmChangeIP))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me._txt_1 = New System.Windows.Forms.TextBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me._txt_0 = New System.Windows.Forms.TextBox()
        Me._Label4_1 = New System.Windows.Forms.Label()
        Me._lbl_2 = New System.Windows.Forms.Label()
        Me._lbl_1 = New System.Windows.Forms.Label()
        Me._lbl_0 = New System.Windows.Forms.Label()
        Me._Label4_0 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me.lbl = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me.txt = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        CType(Me.Label4,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt,System.ComponentModel.ISupportInitialize).BeginInit
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Change IP-Address Controller"
        Me.ClientSize = New System.Drawing.Size(298, 196)
        Me.Location = New System.Drawing.Point(3, 25)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = true
        Me.Enabled = true
        Me.KeyPreview = false
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = false
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmChangeIP"
        Me._txt_1.AutoSize = false
        Me._txt_1.Size = New System.Drawing.Size(167, 20)
        Me._txt_1.Location = New System.Drawing.Point(122, 125)
        Me._txt_1.TabIndex = 10
        Me._txt_1.Text = "Text1"
        Me._txt_1.AcceptsReturn = true
        Me._txt_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me._txt_1.BackColor = System.Drawing.SystemColors.Window
        Me._txt_1.CausesValidation = true
        Me._txt_1.Enabled = true
        Me._txt_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txt_1.HideSelection = true
        Me._txt_1.ReadOnly = false
        Me._txt_1.Maxlength = 0
        Me._txt_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_1.MultiLine = false
        Me._txt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._txt_1.TabStop = true
        Me._txt_1.Visible = true
        Me._txt_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._txt_1.Name = "_txt_1"
        Me.Command2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Command2.Text = "Cancel"
        Me.Command2.Size = New System.Drawing.Size(92, 29)
        Me.Command2.Location = New System.Drawing.Point(155, 157)
        Me.Command2.TabIndex = 9
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.CausesValidation = true
        Me.Command2.Enabled = true
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.TabStop = true
        Me.Command2.Name = "Command2"
        Me.Command1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Command1.Text = "Save"
        Me.Command1.Size = New System.Drawing.Size(92, 29)
        Me.Command1.Location = New System.Drawing.Point(49, 157)
        Me.Command1.TabIndex = 8
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.CausesValidation = true
        Me.Command1.Enabled = true
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.TabStop = true
        Me.Command1.Name = "Command1"
        Me._txt_0.AutoSize = false
        Me._txt_0.Size = New System.Drawing.Size(167, 20)
        Me._txt_0.Location = New System.Drawing.Point(122, 98)
        Me._txt_0.TabIndex = 7
        Me._txt_0.Text = "Text1"
        Me._txt_0.AcceptsReturn = true
        Me._txt_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me._txt_0.BackColor = System.Drawing.SystemColors.Window
        Me._txt_0.CausesValidation = true
        Me._txt_0.Enabled = true
        Me._txt_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txt_0.HideSelection = true
        Me._txt_0.ReadOnly = false
        Me._txt_0.Maxlength = 0
        Me._txt_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_0.MultiLine = false
        Me._txt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_0.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._txt_0.TabStop = true
        Me._txt_0.Visible = true
        Me._txt_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._txt_0.Name = "_txt_0"
        Me._Label4_1.Text = "New net mask:"
        Me._Label4_1.Size = New System.Drawing.Size(102, 23)
        Me._Label4_1.Location = New System.Drawing.Point(7, 129)
        Me._Label4_1.TabIndex = 11
        Me._Label4_1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._Label4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_1.Enabled = true
        Me._Label4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_1.UseMnemonic = true
        Me._Label4_1.Visible = true
        Me._Label4_1.AutoSize = false
        Me._Label4_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._Label4_1.Name = "_Label4_1"
        Me._lbl_2.Text = "Label5"
        Me._lbl_2.Size = New System.Drawing.Size(126, 18)
        Me._lbl_2.Location = New System.Drawing.Point(124, 74)
        Me._lbl_2.TabIndex = 6
        Me._lbl_2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lbl_2.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_2.Enabled = true
        Me._lbl_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_2.UseMnemonic = true
        Me._lbl_2.Visible = true
        Me._lbl_2.AutoSize = false
        Me._lbl_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lbl_2.Name = "_lbl_2"
        Me._lbl_1.Text = "Label5"
        Me._lbl_1.Size = New System.Drawing.Size(126, 18)
        Me._lbl_1.Location = New System.Drawing.Point(125, 47)
        Me._lbl_1.TabIndex = 5
        Me._lbl_1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lbl_1.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_1.Enabled = true
        Me._lbl_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_1.UseMnemonic = true
        Me._lbl_1.Visible = true
        Me._lbl_1.AutoSize = false
        Me._lbl_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lbl_1.Name = "_lbl_1"
        Me._lbl_0.Text = "Label5"
        Me._lbl_0.Size = New System.Drawing.Size(126, 18)
        Me._lbl_0.Location = New System.Drawing.Point(125, 19)
        Me._lbl_0.TabIndex = 4
        Me._lbl_0.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lbl_0.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_0.Enabled = true
        Me._lbl_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_0.UseMnemonic = true
        Me._lbl_0.Visible = true
        Me._lbl_0.AutoSize = false
        Me._lbl_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lbl_0.Name = "_lbl_0"
        Me._Label4_0.Text = "New IP address:"
        Me._Label4_0.Size = New System.Drawing.Size(102, 23)
        Me._Label4_0.Location = New System.Drawing.Point(7, 102)
        Me._Label4_0.TabIndex = 3
        Me._Label4_0.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._Label4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_0.Enabled = true
        Me._Label4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_0.UseMnemonic = true
        Me._Label4_0.Visible = true
        Me._Label4_0.AutoSize = false
        Me._Label4_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._Label4_0.Name = "_Label4_0"
        Me.Label3.Text = "Old IP address:"
        Me.Label3.Size = New System.Drawing.Size(102, 23)
        Me.Label3.Location = New System.Drawing.Point(7, 76)
        Me.Label3.TabIndex = 2
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Enabled = true
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.UseMnemonic = true
        Me.Label3.Visible = true
        Me.Label3.AutoSize = false
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label3.Name = "Label3"
        Me.Label2.Text = "Mac address:"
        Me.Label2.Size = New System.Drawing.Size(102, 23)
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.TabIndex = 1
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Enabled = true
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.UseMnemonic = true
        Me.Label2.Visible = true
        Me.Label2.AutoSize = false
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label2.Name = "Label2"
        Me.Label1.Text = "Controller type:"
        Me.Label1.Size = New System.Drawing.Size(102, 23)
        Me.Label1.Location = New System.Drawing.Point(8, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Enabled = true
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.UseMnemonic = true
        Me.Label1.Visible = true
        Me.Label1.AutoSize = false
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label1.Name = "Label1"
        Me.Controls.Add(_txt_1)
        Me.Controls.Add(Command2)
        Me.Controls.Add(Command1)
        Me.Controls.Add(_txt_0)
        Me.Controls.Add(_Label4_1)
        Me.Controls.Add(_lbl_2)
        Me.Controls.Add(_lbl_1)
        Me.Controls.Add(_lbl_0)
        Me.Controls.Add(_Label4_0)
        Me.Controls.Add(Label3)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Label1)
        Me.Label4.SetIndex(_Label4_1, CType(1, Short))
        Me.Label4.SetIndex(_Label4_0, CType(0, Short))
        Me.lbl.SetIndex(_lbl_2, CType(2, Short))
        Me.lbl.SetIndex(_lbl_1, CType(1, Short))
        Me.lbl.SetIndex(_lbl_0, CType(0, Short))
        Me.txt.SetIndex(_txt_1, CType(1, Short))
        Me.txt.SetIndex(_txt_0, CType(0, Short))
        CType(Me.txt,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.Label4,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout
    End Sub
#End Region 
End Class
