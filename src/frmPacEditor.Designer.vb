<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPacEditor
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
	Public WithEvents _txt_9 As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents cmdSave As System.Windows.Forms.Button
	Public WithEvents _txt_4 As System.Windows.Forms.TextBox
	Public WithEvents _txt_3 As System.Windows.Forms.TextBox
	Public WithEvents _txt_2 As System.Windows.Forms.TextBox
	Public WithEvents _txt_1 As System.Windows.Forms.TextBox
	Public WithEvents _txt_8 As System.Windows.Forms.TextBox
	Public WithEvents _txt_7 As System.Windows.Forms.TextBox
	Public WithEvents _txt_6 As System.Windows.Forms.TextBox
	Public WithEvents _txt_5 As System.Windows.Forms.TextBox
	Public WithEvents _cmbMedia_1 As System.Windows.Forms.ComboBox
	Public WithEvents _txt_0 As System.Windows.Forms.TextBox
	Public WithEvents _cmbMedia_0 As System.Windows.Forms.ComboBox
	Public WithEvents _lbl2_9 As System.Windows.Forms.Label
	Public WithEvents _Label1_10 As System.Windows.Forms.Label
	Public WithEvents _Label1_9 As System.Windows.Forms.Label
	Public WithEvents _Label1_8 As System.Windows.Forms.Label
	Public WithEvents _Label1_7 As System.Windows.Forms.Label
	Public WithEvents _lbl2_8 As System.Windows.Forms.Label
	Public WithEvents _lbl2_7 As System.Windows.Forms.Label
	Public WithEvents _lbl2_6 As System.Windows.Forms.Label
	Public WithEvents _lbl2_5 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents cmbMedia As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
	Public WithEvents lbl2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents txt As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._txt_9 = New System.Windows.Forms.TextBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me._txt_4 = New System.Windows.Forms.TextBox
        Me._txt_3 = New System.Windows.Forms.TextBox
        Me._txt_2 = New System.Windows.Forms.TextBox
        Me._txt_1 = New System.Windows.Forms.TextBox
        Me._txt_8 = New System.Windows.Forms.TextBox
        Me._txt_7 = New System.Windows.Forms.TextBox
        Me._txt_6 = New System.Windows.Forms.TextBox
        Me._txt_5 = New System.Windows.Forms.TextBox
        Me._cmbMedia_1 = New System.Windows.Forms.ComboBox
        Me._txt_0 = New System.Windows.Forms.TextBox
        Me._cmbMedia_0 = New System.Windows.Forms.ComboBox
        Me._lbl2_9 = New System.Windows.Forms.Label
        Me._Label1_10 = New System.Windows.Forms.Label
        Me._Label1_9 = New System.Windows.Forms.Label
        Me._Label1_8 = New System.Windows.Forms.Label
        Me._Label1_7 = New System.Windows.Forms.Label
        Me._lbl2_8 = New System.Windows.Forms.Label
        Me._lbl2_7 = New System.Windows.Forms.Label
        Me._lbl2_6 = New System.Windows.Forms.Label
        Me._lbl2_5 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_2 = New System.Windows.Forms.Label
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.cmbMedia = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.lbl2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txt = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMedia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_txt_9
        '
        Me._txt_9.AcceptsReturn = True
        Me._txt_9.BackColor = System.Drawing.SystemColors.Window
        Me._txt_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_9, CType(9, Short))
        Me._txt_9.Location = New System.Drawing.Point(322, 224)
        Me._txt_9.MaxLength = 0
        Me._txt_9.Name = "_txt_9"
        Me._txt_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_9.Size = New System.Drawing.Size(45, 21)
        Me._txt_9.TabIndex = 25
        Me._txt_9.Text = "Text2"
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(187, 293)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(99, 26)
        Me.Command1.TabIndex = 23
        Me.Command1.Text = "Cancel"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(77, 294)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(99, 26)
        Me.cmdSave.TabIndex = 22
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        '_txt_4
        '
        Me._txt_4.AcceptsReturn = True
        Me._txt_4.BackColor = System.Drawing.SystemColors.Window
        Me._txt_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_4, CType(4, Short))
        Me._txt_4.Location = New System.Drawing.Point(150, 186)
        Me._txt_4.MaxLength = 0
        Me._txt_4.Name = "_txt_4"
        Me._txt_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_4.Size = New System.Drawing.Size(45, 21)
        Me._txt_4.TabIndex = 21
        Me._txt_4.Text = "Text2"
        '
        '_txt_3
        '
        Me._txt_3.AcceptsReturn = True
        Me._txt_3.BackColor = System.Drawing.SystemColors.Window
        Me._txt_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_3, CType(3, Short))
        Me._txt_3.Location = New System.Drawing.Point(150, 161)
        Me._txt_3.MaxLength = 0
        Me._txt_3.Name = "_txt_3"
        Me._txt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_3.Size = New System.Drawing.Size(45, 21)
        Me._txt_3.TabIndex = 20
        Me._txt_3.Text = "Text2"
        '
        '_txt_2
        '
        Me._txt_2.AcceptsReturn = True
        Me._txt_2.BackColor = System.Drawing.SystemColors.Window
        Me._txt_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_2, CType(2, Short))
        Me._txt_2.Location = New System.Drawing.Point(150, 135)
        Me._txt_2.MaxLength = 0
        Me._txt_2.Name = "_txt_2"
        Me._txt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_2.Size = New System.Drawing.Size(45, 21)
        Me._txt_2.TabIndex = 19
        Me._txt_2.Text = "Text2"
        '
        '_txt_1
        '
        Me._txt_1.AcceptsReturn = True
        Me._txt_1.BackColor = System.Drawing.SystemColors.Window
        Me._txt_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_1, CType(1, Short))
        Me._txt_1.Location = New System.Drawing.Point(151, 110)
        Me._txt_1.MaxLength = 0
        Me._txt_1.Name = "_txt_1"
        Me._txt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_1.Size = New System.Drawing.Size(45, 21)
        Me._txt_1.TabIndex = 18
        Me._txt_1.Text = "Text2"
        '
        '_txt_8
        '
        Me._txt_8.AcceptsReturn = True
        Me._txt_8.BackColor = System.Drawing.SystemColors.Window
        Me._txt_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_8, CType(8, Short))
        Me._txt_8.Location = New System.Drawing.Point(321, 183)
        Me._txt_8.MaxLength = 0
        Me._txt_8.Name = "_txt_8"
        Me._txt_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_8.Size = New System.Drawing.Size(45, 21)
        Me._txt_8.TabIndex = 13
        Me._txt_8.Text = "Text2"
        '
        '_txt_7
        '
        Me._txt_7.AcceptsReturn = True
        Me._txt_7.BackColor = System.Drawing.SystemColors.Window
        Me._txt_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_7, CType(7, Short))
        Me._txt_7.Location = New System.Drawing.Point(321, 158)
        Me._txt_7.MaxLength = 0
        Me._txt_7.Name = "_txt_7"
        Me._txt_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_7.Size = New System.Drawing.Size(45, 21)
        Me._txt_7.TabIndex = 12
        Me._txt_7.Text = "Text2"
        '
        '_txt_6
        '
        Me._txt_6.AcceptsReturn = True
        Me._txt_6.BackColor = System.Drawing.SystemColors.Window
        Me._txt_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_6, CType(6, Short))
        Me._txt_6.Location = New System.Drawing.Point(321, 132)
        Me._txt_6.MaxLength = 0
        Me._txt_6.Name = "_txt_6"
        Me._txt_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_6.Size = New System.Drawing.Size(45, 21)
        Me._txt_6.TabIndex = 11
        Me._txt_6.Text = "Text2"
        '
        '_txt_5
        '
        Me._txt_5.AcceptsReturn = True
        Me._txt_5.BackColor = System.Drawing.SystemColors.Window
        Me._txt_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_5, CType(5, Short))
        Me._txt_5.Location = New System.Drawing.Point(321, 107)
        Me._txt_5.MaxLength = 0
        Me._txt_5.Name = "_txt_5"
        Me._txt_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_5.Size = New System.Drawing.Size(45, 21)
        Me._txt_5.TabIndex = 10
        Me._txt_5.Text = "Text2"
        '
        '_cmbMedia_1
        '
        Me._cmbMedia_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmbMedia_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbMedia_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbMedia_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMedia.SetIndex(Me._cmbMedia_1, CType(1, Short))
        Me._cmbMedia_1.Location = New System.Drawing.Point(113, 42)
        Me._cmbMedia_1.Name = "_cmbMedia_1"
        Me._cmbMedia_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbMedia_1.Size = New System.Drawing.Size(130, 21)
        Me._cmbMedia_1.TabIndex = 9
        '
        '_txt_0
        '
        Me._txt_0.AcceptsReturn = True
        Me._txt_0.BackColor = System.Drawing.SystemColors.Window
        Me._txt_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_0, CType(0, Short))
        Me._txt_0.Location = New System.Drawing.Point(114, 70)
        Me._txt_0.MaxLength = 8
        Me._txt_0.Name = "_txt_0"
        Me._txt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_0.Size = New System.Drawing.Size(128, 21)
        Me._txt_0.TabIndex = 8
        Me._txt_0.Text = "Text1"
        '
        '_cmbMedia_0
        '
        Me._cmbMedia_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbMedia_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbMedia_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmbMedia_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMedia.SetIndex(Me._cmbMedia_0, CType(0, Short))
        Me._cmbMedia_0.Location = New System.Drawing.Point(113, 15)
        Me._cmbMedia_0.Name = "_cmbMedia_0"
        Me._cmbMedia_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbMedia_0.Size = New System.Drawing.Size(130, 21)
        Me._cmbMedia_0.TabIndex = 7
        '
        '_lbl2_9
        '
        Me._lbl2_9.BackColor = System.Drawing.SystemColors.Control
        Me._lbl2_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl2_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl2.SetIndex(Me._lbl2_9, CType(9, Short))
        Me._lbl2_9.Location = New System.Drawing.Point(219, 226)
        Me._lbl2_9.Name = "_lbl2_9"
        Me._lbl2_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl2_9.Size = New System.Drawing.Size(92, 24)
        Me._lbl2_9.TabIndex = 24
        Me._lbl2_9.Text = "Number of pacs:"
        Me._lbl2_9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_10
        '
        Me._Label1_10.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_10, CType(10, Short))
        Me._Label1_10.Location = New System.Drawing.Point(21, 189)
        Me._Label1_10.Name = "_Label1_10"
        Me._Label1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_10.Size = New System.Drawing.Size(123, 24)
        Me._Label1_10.TabIndex = 17
        Me._Label1_10.Text = "Number of texts pac0:"
        Me._Label1_10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_9
        '
        Me._Label1_9.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_9, CType(9, Short))
        Me._Label1_9.Location = New System.Drawing.Point(7, 162)
        Me._Label1_9.Name = "_Label1_9"
        Me._Label1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_9.Size = New System.Drawing.Size(137, 24)
        Me._Label1_9.TabIndex = 16
        Me._Label1_9.Text = "Number of logicals pac0:"
        Me._Label1_9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_8
        '
        Me._Label1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_8, CType(8, Short))
        Me._Label1_8.Location = New System.Drawing.Point(7, 138)
        Me._Label1_8.Name = "_Label1_8"
        Me._Label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_8.Size = New System.Drawing.Size(137, 24)
        Me._Label1_8.TabIndex = 15
        Me._Label1_8.Text = "Number of integers pac0:"
        Me._Label1_8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_7
        '
        Me._Label1_7.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_7, CType(7, Short))
        Me._Label1_7.Location = New System.Drawing.Point(21, 113)
        Me._Label1_7.Name = "_Label1_7"
        Me._Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_7.Size = New System.Drawing.Size(123, 24)
        Me._Label1_7.TabIndex = 14
        Me._Label1_7.Text = "Number of reals pac0:"
        Me._Label1_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lbl2_8
        '
        Me._lbl2_8.BackColor = System.Drawing.SystemColors.Control
        Me._lbl2_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl2_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl2.SetIndex(Me._lbl2_8, CType(8, Short))
        Me._lbl2_8.Location = New System.Drawing.Point(220, 189)
        Me._lbl2_8.Name = "_lbl2_8"
        Me._lbl2_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl2_8.Size = New System.Drawing.Size(92, 24)
        Me._lbl2_8.TabIndex = 6
        Me._lbl2_8.Text = "Number of texts:"
        Me._lbl2_8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lbl2_7
        '
        Me._lbl2_7.BackColor = System.Drawing.SystemColors.Control
        Me._lbl2_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl2_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl2.SetIndex(Me._lbl2_7, CType(7, Short))
        Me._lbl2_7.Location = New System.Drawing.Point(204, 160)
        Me._lbl2_7.Name = "_lbl2_7"
        Me._lbl2_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl2_7.Size = New System.Drawing.Size(108, 24)
        Me._lbl2_7.TabIndex = 5
        Me._lbl2_7.Text = "Number of logicals:"
        Me._lbl2_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lbl2_6
        '
        Me._lbl2_6.BackColor = System.Drawing.SystemColors.Control
        Me._lbl2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl2_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl2.SetIndex(Me._lbl2_6, CType(6, Short))
        Me._lbl2_6.Location = New System.Drawing.Point(201, 136)
        Me._lbl2_6.Name = "_lbl2_6"
        Me._lbl2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl2_6.Size = New System.Drawing.Size(111, 24)
        Me._lbl2_6.TabIndex = 4
        Me._lbl2_6.Text = "Number of integers:"
        Me._lbl2_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lbl2_5
        '
        Me._lbl2_5.BackColor = System.Drawing.SystemColors.Control
        Me._lbl2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl2.SetIndex(Me._lbl2_5, CType(5, Short))
        Me._lbl2_5.Location = New System.Drawing.Point(220, 109)
        Me._lbl2_5.Name = "_lbl2_5"
        Me._lbl2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl2_5.Size = New System.Drawing.Size(92, 24)
        Me._lbl2_5.TabIndex = 3
        Me._lbl2_5.Text = "Number of reals:"
        Me._lbl2_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(10, 74)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(92, 24)
        Me._Label1_0.TabIndex = 2
        Me._Label1_0.Text = "Pac name:"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
        Me._Label1_1.Location = New System.Drawing.Point(5, 18)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(92, 24)
        Me._Label1_1.TabIndex = 1
        Me._Label1_1.Text = "Media:"
        Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_2
        '
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_2, CType(2, Short))
        Me._Label1_2.Location = New System.Drawing.Point(11, 45)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(92, 24)
        Me._Label1_2.TabIndex = 0
        Me._Label1_2.Text = "Pac type:"
        Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmPacEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(391, 331)
        Me.Controls.Add(Me._txt_9)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me._txt_4)
        Me.Controls.Add(Me._txt_3)
        Me.Controls.Add(Me._txt_2)
        Me.Controls.Add(Me._txt_1)
        Me.Controls.Add(Me._txt_8)
        Me.Controls.Add(Me._txt_7)
        Me.Controls.Add(Me._txt_6)
        Me.Controls.Add(Me._txt_5)
        Me.Controls.Add(Me._cmbMedia_1)
        Me.Controls.Add(Me._txt_0)
        Me.Controls.Add(Me._cmbMedia_0)
        Me.Controls.Add(Me._lbl2_9)
        Me.Controls.Add(Me._Label1_10)
        Me.Controls.Add(Me._Label1_9)
        Me.Controls.Add(Me._Label1_8)
        Me.Controls.Add(Me._Label1_7)
        Me.Controls.Add(Me._lbl2_8)
        Me.Controls.Add(Me._lbl2_7)
        Me.Controls.Add(Me._lbl2_6)
        Me.Controls.Add(Me._lbl2_5)
        Me.Controls.Add(Me._Label1_0)
        Me.Controls.Add(Me._Label1_1)
        Me.Controls.Add(Me._Label1_2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPacEditor"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pac settings"
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMedia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
