<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmComm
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
	Public WithEvents cmdSave As System.Windows.Forms.Button
	Public WithEvents _cmb_11 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_12 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_13 As System.Windows.Forms.ComboBox
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label2_25 As System.Windows.Forms.Label
	Public WithEvents _cmbSioxTerm_24 As System.Windows.Forms.Label
	Public WithEvents _Frame1_3 As System.Windows.Forms.GroupBox
	Public WithEvents _txt_4 As System.Windows.Forms.TextBox
	Public WithEvents _cmb_16 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_15 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_14 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_17 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_18 As System.Windows.Forms.ComboBox
	Public WithEvents _txt_5 As System.Windows.Forms.TextBox
	Public WithEvents _cmb_19 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_20 As System.Windows.Forms.ComboBox
	Public WithEvents _txt_6 As System.Windows.Forms.TextBox
	Public WithEvents _Label2_21 As System.Windows.Forms.Label
	Public WithEvents _Label2_20 As System.Windows.Forms.Label
	Public WithEvents _Label2_19 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label2_18 As System.Windows.Forms.Label
	Public WithEvents _Label2_17 As System.Windows.Forms.Label
	Public WithEvents _Label2_16 As System.Windows.Forms.Label
	Public WithEvents _Label2_15 As System.Windows.Forms.Label
	Public WithEvents _Label2_14 As System.Windows.Forms.Label
	Public WithEvents _Label2_13 As System.Windows.Forms.Label
	Public WithEvents _Frame1_2 As System.Windows.Forms.GroupBox
	Public WithEvents _txt_1 As System.Windows.Forms.TextBox
	Public WithEvents _txt_3 As System.Windows.Forms.TextBox
	Public WithEvents _cmb_10 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_9 As System.Windows.Forms.ComboBox
	Public WithEvents _txt_2 As System.Windows.Forms.TextBox
	Public WithEvents _cmb_8 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_7 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_4 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_5 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_6 As System.Windows.Forms.ComboBox
	Public WithEvents _Label2_12 As System.Windows.Forms.Label
	Public WithEvents _Label2_11 As System.Windows.Forms.Label
	Public WithEvents _Label2_10 As System.Windows.Forms.Label
	Public WithEvents _Label2_9 As System.Windows.Forms.Label
	Public WithEvents _Label2_8 As System.Windows.Forms.Label
	Public WithEvents _Label2_7 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label2_6 As System.Windows.Forms.Label
	Public WithEvents _Label2_5 As System.Windows.Forms.Label
	Public WithEvents _Label2_4 As System.Windows.Forms.Label
	Public WithEvents _Frame1_1 As System.Windows.Forms.GroupBox
	Public WithEvents _txt_0 As System.Windows.Forms.TextBox
	Public WithEvents _cmb_3 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_2 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_1 As System.Windows.Forms.ComboBox
	Public WithEvents _cmb_0 As System.Windows.Forms.ComboBox
	Public WithEvents _Label2_3 As System.Windows.Forms.Label
	Public WithEvents _Label2_2 As System.Windows.Forms.Label
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents _Frame1_0 As System.Windows.Forms.GroupBox
	Public WithEvents Frame1 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Label2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents cmb As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
	Public WithEvents cmbSioxTerm As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents txt As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me._Frame1_3 = New System.Windows.Forms.GroupBox()
        Me._cmb_11 = New System.Windows.Forms.ComboBox()
        Me._cmb_12 = New System.Windows.Forms.ComboBox()
        Me._cmb_13 = New System.Windows.Forms.ComboBox()
        Me._Label1_3 = New System.Windows.Forms.Label()
        Me._Label2_25 = New System.Windows.Forms.Label()
        Me._cmbSioxTerm_24 = New System.Windows.Forms.Label()
        Me._Frame1_2 = New System.Windows.Forms.GroupBox()
        Me._txt_4 = New System.Windows.Forms.TextBox()
        Me._cmb_16 = New System.Windows.Forms.ComboBox()
        Me._cmb_15 = New System.Windows.Forms.ComboBox()
        Me._cmb_14 = New System.Windows.Forms.ComboBox()
        Me._cmb_17 = New System.Windows.Forms.ComboBox()
        Me._cmb_18 = New System.Windows.Forms.ComboBox()
        Me._txt_5 = New System.Windows.Forms.TextBox()
        Me._cmb_19 = New System.Windows.Forms.ComboBox()
        Me._cmb_20 = New System.Windows.Forms.ComboBox()
        Me._txt_6 = New System.Windows.Forms.TextBox()
        Me._Label2_21 = New System.Windows.Forms.Label()
        Me._Label2_20 = New System.Windows.Forms.Label()
        Me._Label2_19 = New System.Windows.Forms.Label()
        Me._Label1_2 = New System.Windows.Forms.Label()
        Me._Label2_18 = New System.Windows.Forms.Label()
        Me._Label2_17 = New System.Windows.Forms.Label()
        Me._Label2_16 = New System.Windows.Forms.Label()
        Me._Label2_15 = New System.Windows.Forms.Label()
        Me._Label2_14 = New System.Windows.Forms.Label()
        Me._Label2_13 = New System.Windows.Forms.Label()
        Me._Frame1_1 = New System.Windows.Forms.GroupBox()
        Me._txt_1 = New System.Windows.Forms.TextBox()
        Me._txt_3 = New System.Windows.Forms.TextBox()
        Me._cmb_10 = New System.Windows.Forms.ComboBox()
        Me._cmb_9 = New System.Windows.Forms.ComboBox()
        Me._txt_2 = New System.Windows.Forms.TextBox()
        Me._cmb_8 = New System.Windows.Forms.ComboBox()
        Me._cmb_7 = New System.Windows.Forms.ComboBox()
        Me._cmb_4 = New System.Windows.Forms.ComboBox()
        Me._cmb_5 = New System.Windows.Forms.ComboBox()
        Me._cmb_6 = New System.Windows.Forms.ComboBox()
        Me._Label2_12 = New System.Windows.Forms.Label()
        Me._Label2_11 = New System.Windows.Forms.Label()
        Me._Label2_10 = New System.Windows.Forms.Label()
        Me._Label2_9 = New System.Windows.Forms.Label()
        Me._Label2_8 = New System.Windows.Forms.Label()
        Me._Label2_7 = New System.Windows.Forms.Label()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me._Label2_6 = New System.Windows.Forms.Label()
        Me._Label2_5 = New System.Windows.Forms.Label()
        Me._Label2_4 = New System.Windows.Forms.Label()
        Me._Frame1_0 = New System.Windows.Forms.GroupBox()
        Me._txt_0 = New System.Windows.Forms.TextBox()
        Me._cmb_3 = New System.Windows.Forms.ComboBox()
        Me._cmb_2 = New System.Windows.Forms.ComboBox()
        Me._cmb_1 = New System.Windows.Forms.ComboBox()
        Me._cmb_0 = New System.Windows.Forms.ComboBox()
        Me._Label2_3 = New System.Windows.Forms.Label()
        Me._Label2_2 = New System.Windows.Forms.Label()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me._Label2_0 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.Frame1 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.cmb = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.cmbSioxTerm = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txt = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me._txt_7 = New System.Windows.Forms.TextBox()
        Me._txt_8 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me._Frame1_3.SuspendLayout()
        Me._Frame1_2.SuspendLayout()
        Me._Frame1_1.SuspendLayout()
        Me._Frame1_0.SuspendLayout()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSioxTerm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(839, 417)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(101, 29)
        Me.cmdCancel.TabIndex = 61
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(721, 418)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(101, 29)
        Me.cmdSave.TabIndex = 57
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        '_Frame1_3
        '
        Me._Frame1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Frame1_3.Controls.Add(Me._cmb_11)
        Me._Frame1_3.Controls.Add(Me._cmb_12)
        Me._Frame1_3.Controls.Add(Me._cmb_13)
        Me._Frame1_3.Controls.Add(Me._Label1_3)
        Me._Frame1_3.Controls.Add(Me._Label2_25)
        Me._Frame1_3.Controls.Add(Me._cmbSioxTerm_24)
        Me._Frame1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.SetIndex(Me._Frame1_3, CType(3, Short))
        Me._Frame1_3.Location = New System.Drawing.Point(482, 14)
        Me._Frame1_3.Name = "_Frame1_3"
        Me._Frame1_3.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_3.Size = New System.Drawing.Size(458, 167)
        Me._Frame1_3.TabIndex = 50
        Me._Frame1_3.TabStop = False
        Me._Frame1_3.Text = "Siox port"
        '
        '_cmb_11
        '
        Me._cmb_11.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_11, CType(11, Short))
        Me._cmb_11.Location = New System.Drawing.Point(110, 22)
        Me._cmb_11.Name = "_cmb_11"
        Me._cmb_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_11.Size = New System.Drawing.Size(133, 21)
        Me._cmb_11.TabIndex = 53
        Me._cmb_11.Tag = "26"
        '
        '_cmb_12
        '
        Me._cmb_12.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_12, CType(12, Short))
        Me._cmb_12.Location = New System.Drawing.Point(110, 46)
        Me._cmb_12.Name = "_cmb_12"
        Me._cmb_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_12.Size = New System.Drawing.Size(133, 21)
        Me._cmb_12.TabIndex = 52
        Me._cmb_12.Tag = "27"
        '
        '_cmb_13
        '
        Me._cmb_13.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_13, CType(13, Short))
        Me._cmb_13.Location = New System.Drawing.Point(110, 73)
        Me._cmb_13.Name = "_cmb_13"
        Me._cmb_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_13.Size = New System.Drawing.Size(133, 21)
        Me._cmb_13.TabIndex = 51
        Me._cmb_13.Tag = "28"
        '
        '_Label1_3
        '
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_3, CType(3, Short))
        Me._Label1_3.Location = New System.Drawing.Point(6, 24)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(100, 14)
        Me._Label1_3.TabIndex = 56
        Me._Label1_3.Text = "Siox used:"
        Me._Label1_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_25
        '
        Me._Label2_25.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_25, CType(25, Short))
        Me._Label2_25.Location = New System.Drawing.Point(7, 50)
        Me._Label2_25.Name = "_Label2_25"
        Me._Label2_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_25.Size = New System.Drawing.Size(100, 14)
        Me._Label2_25.TabIndex = 55
        Me._Label2_25.Text = "Siox baudrate:"
        Me._Label2_25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_cmbSioxTerm_24
        '
        Me._cmbSioxTerm_24.BackColor = System.Drawing.SystemColors.Control
        Me._cmbSioxTerm_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbSioxTerm_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbSioxTerm.SetIndex(Me._cmbSioxTerm_24, CType(24, Short))
        Me._cmbSioxTerm_24.Location = New System.Drawing.Point(7, 76)
        Me._cmbSioxTerm_24.Name = "_cmbSioxTerm_24"
        Me._cmbSioxTerm_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbSioxTerm_24.Size = New System.Drawing.Size(100, 14)
        Me._cmbSioxTerm_24.TabIndex = 54
        Me._cmbSioxTerm_24.Text = "Siox terminal used:"
        Me._cmbSioxTerm_24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Frame1_2
        '
        Me._Frame1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Frame1_2.Controls.Add(Me._txt_4)
        Me._Frame1_2.Controls.Add(Me._cmb_16)
        Me._Frame1_2.Controls.Add(Me._cmb_15)
        Me._Frame1_2.Controls.Add(Me._cmb_14)
        Me._Frame1_2.Controls.Add(Me._cmb_17)
        Me._Frame1_2.Controls.Add(Me._cmb_18)
        Me._Frame1_2.Controls.Add(Me._txt_5)
        Me._Frame1_2.Controls.Add(Me._cmb_19)
        Me._Frame1_2.Controls.Add(Me._cmb_20)
        Me._Frame1_2.Controls.Add(Me._txt_6)
        Me._Frame1_2.Controls.Add(Me._Label2_21)
        Me._Frame1_2.Controls.Add(Me._Label2_20)
        Me._Frame1_2.Controls.Add(Me._Label2_19)
        Me._Frame1_2.Controls.Add(Me._Label1_2)
        Me._Frame1_2.Controls.Add(Me._Label2_18)
        Me._Frame1_2.Controls.Add(Me._Label2_17)
        Me._Frame1_2.Controls.Add(Me._Label2_16)
        Me._Frame1_2.Controls.Add(Me._Label2_15)
        Me._Frame1_2.Controls.Add(Me._Label2_14)
        Me._Frame1_2.Controls.Add(Me._Label2_13)
        Me._Frame1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.SetIndex(Me._Frame1_2, CType(2, Short))
        Me._Frame1_2.Location = New System.Drawing.Point(480, 187)
        Me._Frame1_2.Name = "_Frame1_2"
        Me._Frame1_2.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_2.Size = New System.Drawing.Size(461, 190)
        Me._Frame1_2.TabIndex = 30
        Me._Frame1_2.TabStop = False
        Me._Frame1_2.Text = "Serial port 3"
        '
        '_txt_4
        '
        Me._txt_4.AcceptsReturn = True
        Me._txt_4.BackColor = System.Drawing.SystemColors.Window
        Me._txt_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_4, CType(4, Short))
        Me._txt_4.Location = New System.Drawing.Point(64, 51)
        Me._txt_4.MaxLength = 0
        Me._txt_4.Name = "_txt_4"
        Me._txt_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_4.Size = New System.Drawing.Size(133, 20)
        Me._txt_4.TabIndex = 60
        Me._txt_4.Tag = "17"
        Me._txt_4.Text = "Text1"
        '
        '_cmb_16
        '
        Me._cmb_16.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_16, CType(16, Short))
        Me._cmb_16.Location = New System.Drawing.Point(65, 106)
        Me._cmb_16.Name = "_cmb_16"
        Me._cmb_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_16.Size = New System.Drawing.Size(133, 21)
        Me._cmb_16.TabIndex = 39
        Me._cmb_16.Tag = "19"
        '
        '_cmb_15
        '
        Me._cmb_15.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_15, CType(15, Short))
        Me._cmb_15.Location = New System.Drawing.Point(65, 79)
        Me._cmb_15.Name = "_cmb_15"
        Me._cmb_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_15.Size = New System.Drawing.Size(133, 21)
        Me._cmb_15.TabIndex = 38
        Me._cmb_15.Tag = "18"
        '
        '_cmb_14
        '
        Me._cmb_14.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_14, CType(14, Short))
        Me._cmb_14.Location = New System.Drawing.Point(65, 24)
        Me._cmb_14.Name = "_cmb_14"
        Me._cmb_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_14.Size = New System.Drawing.Size(133, 21)
        Me._cmb_14.TabIndex = 37
        Me._cmb_14.Tag = "16"
        '
        '_cmb_17
        '
        Me._cmb_17.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_17, CType(17, Short))
        Me._cmb_17.Location = New System.Drawing.Point(65, 132)
        Me._cmb_17.Name = "_cmb_17"
        Me._cmb_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_17.Size = New System.Drawing.Size(133, 21)
        Me._cmb_17.TabIndex = 36
        Me._cmb_17.Tag = "20"
        '
        '_cmb_18
        '
        Me._cmb_18.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_18, CType(18, Short))
        Me._cmb_18.Location = New System.Drawing.Point(311, 23)
        Me._cmb_18.Name = "_cmb_18"
        Me._cmb_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_18.Size = New System.Drawing.Size(133, 21)
        Me._cmb_18.TabIndex = 35
        Me._cmb_18.Tag = "21"
        '
        '_txt_5
        '
        Me._txt_5.AcceptsReturn = True
        Me._txt_5.BackColor = System.Drawing.SystemColors.Window
        Me._txt_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_5, CType(5, Short))
        Me._txt_5.Location = New System.Drawing.Point(311, 51)
        Me._txt_5.MaxLength = 0
        Me._txt_5.Name = "_txt_5"
        Me._txt_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_5.Size = New System.Drawing.Size(133, 20)
        Me._txt_5.TabIndex = 34
        Me._txt_5.Tag = "22"
        Me._txt_5.Text = "Text1"
        '
        '_cmb_19
        '
        Me._cmb_19.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_19, CType(19, Short))
        Me._cmb_19.Location = New System.Drawing.Point(311, 77)
        Me._cmb_19.Name = "_cmb_19"
        Me._cmb_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_19.Size = New System.Drawing.Size(133, 21)
        Me._cmb_19.TabIndex = 33
        Me._cmb_19.Tag = "23"
        '
        '_cmb_20
        '
        Me._cmb_20.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_20, CType(20, Short))
        Me._cmb_20.Location = New System.Drawing.Point(311, 105)
        Me._cmb_20.Name = "_cmb_20"
        Me._cmb_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_20.Size = New System.Drawing.Size(133, 21)
        Me._cmb_20.TabIndex = 32
        Me._cmb_20.Tag = "24"
        '
        '_txt_6
        '
        Me._txt_6.AcceptsReturn = True
        Me._txt_6.BackColor = System.Drawing.SystemColors.Window
        Me._txt_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_6, CType(6, Short))
        Me._txt_6.Location = New System.Drawing.Point(311, 131)
        Me._txt_6.MaxLength = 0
        Me._txt_6.Name = "_txt_6"
        Me._txt_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_6.Size = New System.Drawing.Size(133, 20)
        Me._txt_6.TabIndex = 31
        Me._txt_6.Tag = "25"
        Me._txt_6.Text = "Text1"
        '
        '_Label2_21
        '
        Me._Label2_21.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_21, CType(21, Short))
        Me._Label2_21.Location = New System.Drawing.Point(9, 109)
        Me._Label2_21.Name = "_Label2_21"
        Me._Label2_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_21.Size = New System.Drawing.Size(52, 14)
        Me._Label2_21.TabIndex = 49
        Me._Label2_21.Text = "Parity:"
        Me._Label2_21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_20
        '
        Me._Label2_20.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_20, CType(20, Short))
        Me._Label2_20.Location = New System.Drawing.Point(9, 81)
        Me._Label2_20.Name = "_Label2_20"
        Me._Label2_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_20.Size = New System.Drawing.Size(52, 14)
        Me._Label2_20.TabIndex = 48
        Me._Label2_20.Text = "Stopbits:"
        Me._Label2_20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_19
        '
        Me._Label2_19.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_19, CType(19, Short))
        Me._Label2_19.Location = New System.Drawing.Point(9, 53)
        Me._Label2_19.Name = "_Label2_19"
        Me._Label2_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_19.Size = New System.Drawing.Size(52, 14)
        Me._Label2_19.TabIndex = 47
        Me._Label2_19.Text = "Databits:"
        Me._Label2_19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_2
        '
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_2, CType(2, Short))
        Me._Label1_2.Location = New System.Drawing.Point(9, 25)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(52, 14)
        Me._Label1_2.TabIndex = 46
        Me._Label1_2.Text = "Baudrate:"
        Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_18
        '
        Me._Label2_18.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_18, CType(18, Short))
        Me._Label2_18.Location = New System.Drawing.Point(9, 135)
        Me._Label2_18.Name = "_Label2_18"
        Me._Label2_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_18.Size = New System.Drawing.Size(52, 14)
        Me._Label2_18.TabIndex = 45
        Me._Label2_18.Text = "Wiring:"
        Me._Label2_18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_17
        '
        Me._Label2_17.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_17, CType(17, Short))
        Me._Label2_17.Location = New System.Drawing.Point(253, 25)
        Me._Label2_17.Name = "_Label2_17"
        Me._Label2_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_17.Size = New System.Drawing.Size(52, 14)
        Me._Label2_17.TabIndex = 44
        Me._Label2_17.Text = "Protocol:"
        Me._Label2_17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_16
        '
        Me._Label2_16.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_16, CType(16, Short))
        Me._Label2_16.Location = New System.Drawing.Point(253, 54)
        Me._Label2_16.Name = "_Label2_16"
        Me._Label2_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_16.Size = New System.Drawing.Size(52, 14)
        Me._Label2_16.TabIndex = 43
        Me._Label2_16.Text = "Node Nr:"
        Me._Label2_16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_15
        '
        Me._Label2_15.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_15, CType(15, Short))
        Me._Label2_15.Location = New System.Drawing.Point(211, 81)
        Me._Label2_15.Name = "_Label2_15"
        Me._Label2_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_15.Size = New System.Drawing.Size(94, 14)
        Me._Label2_15.TabIndex = 42
        Me._Label2_15.Text = "Used as master:"
        Me._Label2_15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_14
        '
        Me._Label2_14.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_14, CType(14, Short))
        Me._Label2_14.Location = New System.Drawing.Point(226, 111)
        Me._Label2_14.Name = "_Label2_14"
        Me._Label2_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_14.Size = New System.Drawing.Size(79, 14)
        Me._Label2_14.TabIndex = 41
        Me._Label2_14.Text = "Checksum:"
        Me._Label2_14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_13
        '
        Me._Label2_13.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_13, CType(13, Short))
        Me._Label2_13.Location = New System.Drawing.Point(208, 135)
        Me._Label2_13.Name = "_Label2_13"
        Me._Label2_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_13.Size = New System.Drawing.Size(97, 14)
        Me._Label2_13.TabIndex = 40
        Me._Label2_13.Text = "Master Timeout:"
        Me._Label2_13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Frame1_1
        '
        Me._Frame1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Frame1_1.Controls.Add(Me._txt_1)
        Me._Frame1_1.Controls.Add(Me._txt_3)
        Me._Frame1_1.Controls.Add(Me._cmb_10)
        Me._Frame1_1.Controls.Add(Me._cmb_9)
        Me._Frame1_1.Controls.Add(Me._txt_2)
        Me._Frame1_1.Controls.Add(Me._cmb_8)
        Me._Frame1_1.Controls.Add(Me._cmb_7)
        Me._Frame1_1.Controls.Add(Me._cmb_4)
        Me._Frame1_1.Controls.Add(Me._cmb_5)
        Me._Frame1_1.Controls.Add(Me._cmb_6)
        Me._Frame1_1.Controls.Add(Me._Label2_12)
        Me._Frame1_1.Controls.Add(Me._Label2_11)
        Me._Frame1_1.Controls.Add(Me._Label2_10)
        Me._Frame1_1.Controls.Add(Me._Label2_9)
        Me._Frame1_1.Controls.Add(Me._Label2_8)
        Me._Frame1_1.Controls.Add(Me._Label2_7)
        Me._Frame1_1.Controls.Add(Me._Label1_1)
        Me._Frame1_1.Controls.Add(Me._Label2_6)
        Me._Frame1_1.Controls.Add(Me._Label2_5)
        Me._Frame1_1.Controls.Add(Me._Label2_4)
        Me._Frame1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.SetIndex(Me._Frame1_1, CType(1, Short))
        Me._Frame1_1.Location = New System.Drawing.Point(9, 187)
        Me._Frame1_1.Name = "_Frame1_1"
        Me._Frame1_1.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_1.Size = New System.Drawing.Size(473, 190)
        Me._Frame1_1.TabIndex = 8
        Me._Frame1_1.TabStop = False
        Me._Frame1_1.Text = "Serial port 2"
        '
        '_txt_1
        '
        Me._txt_1.AcceptsReturn = True
        Me._txt_1.BackColor = System.Drawing.SystemColors.Window
        Me._txt_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_1, CType(1, Short))
        Me._txt_1.Location = New System.Drawing.Point(84, 51)
        Me._txt_1.MaxLength = 0
        Me._txt_1.Name = "_txt_1"
        Me._txt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_1.Size = New System.Drawing.Size(133, 20)
        Me._txt_1.TabIndex = 59
        Me._txt_1.Tag = "7"
        Me._txt_1.Text = "Text1"
        '
        '_txt_3
        '
        Me._txt_3.AcceptsReturn = True
        Me._txt_3.BackColor = System.Drawing.SystemColors.Window
        Me._txt_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_3, CType(3, Short))
        Me._txt_3.Location = New System.Drawing.Point(306, 131)
        Me._txt_3.MaxLength = 0
        Me._txt_3.Name = "_txt_3"
        Me._txt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_3.Size = New System.Drawing.Size(133, 20)
        Me._txt_3.TabIndex = 29
        Me._txt_3.Tag = "15"
        Me._txt_3.Text = "Text1"
        '
        '_cmb_10
        '
        Me._cmb_10.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_10, CType(10, Short))
        Me._cmb_10.Location = New System.Drawing.Point(306, 104)
        Me._cmb_10.Name = "_cmb_10"
        Me._cmb_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_10.Size = New System.Drawing.Size(133, 21)
        Me._cmb_10.TabIndex = 28
        Me._cmb_10.Tag = "14"
        '
        '_cmb_9
        '
        Me._cmb_9.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_9, CType(9, Short))
        Me._cmb_9.Location = New System.Drawing.Point(306, 77)
        Me._cmb_9.Name = "_cmb_9"
        Me._cmb_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_9.Size = New System.Drawing.Size(133, 21)
        Me._cmb_9.TabIndex = 25
        Me._cmb_9.Tag = "13"
        '
        '_txt_2
        '
        Me._txt_2.AcceptsReturn = True
        Me._txt_2.BackColor = System.Drawing.SystemColors.Window
        Me._txt_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_2, CType(2, Short))
        Me._txt_2.Location = New System.Drawing.Point(306, 51)
        Me._txt_2.MaxLength = 0
        Me._txt_2.Name = "_txt_2"
        Me._txt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_2.Size = New System.Drawing.Size(133, 20)
        Me._txt_2.TabIndex = 23
        Me._txt_2.Tag = "12"
        Me._txt_2.Text = "Text1"
        '
        '_cmb_8
        '
        Me._cmb_8.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_8, CType(8, Short))
        Me._cmb_8.Location = New System.Drawing.Point(306, 23)
        Me._cmb_8.Name = "_cmb_8"
        Me._cmb_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_8.Size = New System.Drawing.Size(133, 21)
        Me._cmb_8.TabIndex = 20
        Me._cmb_8.Tag = "11"
        '
        '_cmb_7
        '
        Me._cmb_7.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_7, CType(7, Short))
        Me._cmb_7.Location = New System.Drawing.Point(84, 132)
        Me._cmb_7.Name = "_cmb_7"
        Me._cmb_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_7.Size = New System.Drawing.Size(133, 21)
        Me._cmb_7.TabIndex = 18
        Me._cmb_7.Tag = "10"
        '
        '_cmb_4
        '
        Me._cmb_4.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_4, CType(4, Short))
        Me._cmb_4.Location = New System.Drawing.Point(84, 24)
        Me._cmb_4.Name = "_cmb_4"
        Me._cmb_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_4.Size = New System.Drawing.Size(133, 21)
        Me._cmb_4.TabIndex = 11
        Me._cmb_4.Tag = "6"
        '
        '_cmb_5
        '
        Me._cmb_5.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_5, CType(5, Short))
        Me._cmb_5.Location = New System.Drawing.Point(84, 79)
        Me._cmb_5.Name = "_cmb_5"
        Me._cmb_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_5.Size = New System.Drawing.Size(133, 21)
        Me._cmb_5.TabIndex = 10
        Me._cmb_5.Tag = "8"
        '
        '_cmb_6
        '
        Me._cmb_6.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_6, CType(6, Short))
        Me._cmb_6.Location = New System.Drawing.Point(84, 106)
        Me._cmb_6.Name = "_cmb_6"
        Me._cmb_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_6.Size = New System.Drawing.Size(133, 21)
        Me._cmb_6.TabIndex = 9
        Me._cmb_6.Tag = "9"
        '
        '_Label2_12
        '
        Me._Label2_12.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_12, CType(12, Short))
        Me._Label2_12.Location = New System.Drawing.Point(215, 134)
        Me._Label2_12.Name = "_Label2_12"
        Me._Label2_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_12.Size = New System.Drawing.Size(94, 14)
        Me._Label2_12.TabIndex = 27
        Me._Label2_12.Text = "Master Timeout:"
        Me._Label2_12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_11
        '
        Me._Label2_11.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_11, CType(11, Short))
        Me._Label2_11.Location = New System.Drawing.Point(214, 107)
        Me._Label2_11.Name = "_Label2_11"
        Me._Label2_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_11.Size = New System.Drawing.Size(94, 14)
        Me._Label2_11.TabIndex = 26
        Me._Label2_11.Text = "Checksum:"
        Me._Label2_11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_10
        '
        Me._Label2_10.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_10, CType(10, Short))
        Me._Label2_10.Location = New System.Drawing.Point(223, 80)
        Me._Label2_10.Name = "_Label2_10"
        Me._Label2_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_10.Size = New System.Drawing.Size(85, 14)
        Me._Label2_10.TabIndex = 24
        Me._Label2_10.Text = "Used as master:"
        Me._Label2_10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_9
        '
        Me._Label2_9.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_9, CType(9, Short))
        Me._Label2_9.Location = New System.Drawing.Point(214, 53)
        Me._Label2_9.Name = "_Label2_9"
        Me._Label2_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_9.Size = New System.Drawing.Size(94, 14)
        Me._Label2_9.TabIndex = 22
        Me._Label2_9.Text = "Node Nr:"
        Me._Label2_9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_8
        '
        Me._Label2_8.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_8, CType(8, Short))
        Me._Label2_8.Location = New System.Drawing.Point(214, 30)
        Me._Label2_8.Name = "_Label2_8"
        Me._Label2_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_8.Size = New System.Drawing.Size(94, 14)
        Me._Label2_8.TabIndex = 21
        Me._Label2_8.Text = "Protocol:"
        Me._Label2_8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_7
        '
        Me._Label2_7.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_7, CType(7, Short))
        Me._Label2_7.Location = New System.Drawing.Point(26, 135)
        Me._Label2_7.Name = "_Label2_7"
        Me._Label2_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_7.Size = New System.Drawing.Size(52, 14)
        Me._Label2_7.TabIndex = 19
        Me._Label2_7.Text = "Wiring:"
        Me._Label2_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
        Me._Label1_1.Location = New System.Drawing.Point(26, 25)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(52, 14)
        Me._Label1_1.TabIndex = 15
        Me._Label1_1.Text = "Baudrate:"
        Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_6
        '
        Me._Label2_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_6, CType(6, Short))
        Me._Label2_6.Location = New System.Drawing.Point(26, 53)
        Me._Label2_6.Name = "_Label2_6"
        Me._Label2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_6.Size = New System.Drawing.Size(52, 14)
        Me._Label2_6.TabIndex = 14
        Me._Label2_6.Text = "Databits:"
        Me._Label2_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_5
        '
        Me._Label2_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_5, CType(5, Short))
        Me._Label2_5.Location = New System.Drawing.Point(26, 81)
        Me._Label2_5.Name = "_Label2_5"
        Me._Label2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_5.Size = New System.Drawing.Size(52, 14)
        Me._Label2_5.TabIndex = 13
        Me._Label2_5.Text = "Stopbits:"
        Me._Label2_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_4
        '
        Me._Label2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_4, CType(4, Short))
        Me._Label2_4.Location = New System.Drawing.Point(26, 109)
        Me._Label2_4.Name = "_Label2_4"
        Me._Label2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_4.Size = New System.Drawing.Size(52, 14)
        Me._Label2_4.TabIndex = 12
        Me._Label2_4.Text = "Parity:"
        Me._Label2_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Frame1_0
        '
        Me._Frame1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Frame1_0.Controls.Add(Me._txt_0)
        Me._Frame1_0.Controls.Add(Me._cmb_3)
        Me._Frame1_0.Controls.Add(Me._cmb_2)
        Me._Frame1_0.Controls.Add(Me._cmb_1)
        Me._Frame1_0.Controls.Add(Me._cmb_0)
        Me._Frame1_0.Controls.Add(Me._Label2_3)
        Me._Frame1_0.Controls.Add(Me._Label2_2)
        Me._Frame1_0.Controls.Add(Me._Label2_1)
        Me._Frame1_0.Controls.Add(Me._Label2_0)
        Me._Frame1_0.Controls.Add(Me._Label1_0)
        Me._Frame1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.SetIndex(Me._Frame1_0, CType(0, Short))
        Me._Frame1_0.Location = New System.Drawing.Point(9, 16)
        Me._Frame1_0.Name = "_Frame1_0"
        Me._Frame1_0.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_0.Size = New System.Drawing.Size(464, 167)
        Me._Frame1_0.TabIndex = 0
        Me._Frame1_0.TabStop = False
        Me._Frame1_0.Text = "Serial port 1"
        '
        '_txt_0
        '
        Me._txt_0.AcceptsReturn = True
        Me._txt_0.BackColor = System.Drawing.SystemColors.Window
        Me._txt_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt.SetIndex(Me._txt_0, CType(0, Short))
        Me._txt_0.Location = New System.Drawing.Point(84, 51)
        Me._txt_0.MaxLength = 0
        Me._txt_0.Name = "_txt_0"
        Me._txt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_0.Size = New System.Drawing.Size(133, 20)
        Me._txt_0.TabIndex = 58
        Me._txt_0.Tag = "2"
        Me._txt_0.Text = "Text1"
        '
        '_cmb_3
        '
        Me._cmb_3.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_3, CType(3, Short))
        Me._cmb_3.Location = New System.Drawing.Point(84, 131)
        Me._cmb_3.Name = "_cmb_3"
        Me._cmb_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_3.Size = New System.Drawing.Size(133, 21)
        Me._cmb_3.TabIndex = 16
        Me._cmb_3.Tag = "5"
        '
        '_cmb_2
        '
        Me._cmb_2.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_2, CType(2, Short))
        Me._cmb_2.Location = New System.Drawing.Point(84, 107)
        Me._cmb_2.Name = "_cmb_2"
        Me._cmb_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_2.Size = New System.Drawing.Size(133, 21)
        Me._cmb_2.TabIndex = 7
        Me._cmb_2.Tag = "4"
        '
        '_cmb_1
        '
        Me._cmb_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_1, CType(1, Short))
        Me._cmb_1.Location = New System.Drawing.Point(84, 80)
        Me._cmb_1.Name = "_cmb_1"
        Me._cmb_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_1.Size = New System.Drawing.Size(133, 21)
        Me._cmb_1.TabIndex = 5
        Me._cmb_1.Tag = "3"
        '
        '_cmb_0
        '
        Me._cmb_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmb_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmb_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cmb_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.SetIndex(Me._cmb_0, CType(0, Short))
        Me._cmb_0.Location = New System.Drawing.Point(84, 25)
        Me._cmb_0.Name = "_cmb_0"
        Me._cmb_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmb_0.Size = New System.Drawing.Size(133, 21)
        Me._cmb_0.TabIndex = 1
        Me._cmb_0.Tag = "1"
        '
        '_Label2_3
        '
        Me._Label2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_3, CType(3, Short))
        Me._Label2_3.Location = New System.Drawing.Point(9, 134)
        Me._Label2_3.Name = "_Label2_3"
        Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_3.Size = New System.Drawing.Size(69, 14)
        Me._Label2_3.TabIndex = 17
        Me._Label2_3.Text = "Flow control:"
        Me._Label2_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_2
        '
        Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_2, CType(2, Short))
        Me._Label2_2.Location = New System.Drawing.Point(9, 109)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(69, 14)
        Me._Label2_2.TabIndex = 6
        Me._Label2_2.Text = "Parity:"
        Me._Label2_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_1, CType(1, Short))
        Me._Label2_1.Location = New System.Drawing.Point(9, 81)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(69, 14)
        Me._Label2_1.TabIndex = 4
        Me._Label2_1.Text = "Stopbits:"
        Me._Label2_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label2_0
        '
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_0, CType(0, Short))
        Me._Label2_0.Location = New System.Drawing.Point(9, 53)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(69, 14)
        Me._Label2_0.TabIndex = 3
        Me._Label2_0.Text = "Databits:"
        Me._Label2_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(9, 25)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(69, 14)
        Me._Label1_0.TabIndex = 2
        Me._Label1_0.Text = "Baudrate:"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me._txt_7)
        Me.GroupBox1.Controls.Add(Me._txt_8)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(23, 383)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(675, 63)
        Me.GroupBox1.TabIndex = 64
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CAN"
        Me.GroupBox1.Visible = False
        '
        '_txt_7
        '
        Me._txt_7.AcceptsReturn = True
        Me._txt_7.BackColor = System.Drawing.SystemColors.Window
        Me._txt_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txt_7.Location = New System.Drawing.Point(117, 18)
        Me._txt_7.MaxLength = 0
        Me._txt_7.Name = "_txt_7"
        Me._txt_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_7.Size = New System.Drawing.Size(133, 20)
        Me._txt_7.TabIndex = 59
        Me._txt_7.Tag = "29"
        '
        '_txt_8
        '
        Me._txt_8.AcceptsReturn = True
        Me._txt_8.BackColor = System.Drawing.SystemColors.Window
        Me._txt_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txt_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txt_8.Location = New System.Drawing.Point(361, 18)
        Me._txt_8.MaxLength = 0
        Me._txt_8.Name = "_txt_8"
        Me._txt_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txt_8.Size = New System.Drawing.Size(133, 20)
        Me._txt_8.TabIndex = 23
        Me._txt_8.Tag = "30"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(256, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(94, 32)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Max messages CAN IN:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(12, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(94, 32)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Max messages CAN OUT:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmComm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(949, 456)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me._Frame1_3)
        Me.Controls.Add(Me._Frame1_2)
        Me.Controls.Add(Me._Frame1_1)
        Me.Controls.Add(Me._Frame1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmComm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "v"
        Me._Frame1_3.ResumeLayout(False)
        Me._Frame1_2.ResumeLayout(False)
        Me._Frame1_2.PerformLayout()
        Me._Frame1_1.ResumeLayout(False)
        Me._Frame1_1.PerformLayout()
        Me._Frame1_0.ResumeLayout(False)
        Me._Frame1_0.PerformLayout()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSioxTerm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

	End Sub
	Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Public WithEvents _txt_7 As System.Windows.Forms.TextBox
	Public WithEvents _txt_8 As System.Windows.Forms.TextBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
#End Region 
End Class
