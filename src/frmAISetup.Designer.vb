<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAISetup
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
	Public WithEvents _txtData_3 As System.Windows.Forms.TextBox
	Public WithEvents _Label1_5 As System.Windows.Forms.Label
	Public WithEvents fraPos As System.Windows.Forms.GroupBox
	Public WithEvents _chkActive_5 As System.Windows.Forms.CheckBox
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents fraDO As System.Windows.Forms.GroupBox
	Public WithEvents _chkActive_4 As System.Windows.Forms.CheckBox
	Public WithEvents _chkActive_3 As System.Windows.Forms.CheckBox
	Public WithEvents _Label1_4 As System.Windows.Forms.Label
	Public WithEvents fraPC As System.Windows.Forms.GroupBox
	Public WithEvents _txtData_2 As System.Windows.Forms.TextBox
	Public WithEvents _chkActive_2 As System.Windows.Forms.CheckBox
	Public WithEvents _txtData_1 As System.Windows.Forms.TextBox
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents fraPWM As System.Windows.Forms.GroupBox
	Public WithEvents _txtData_0 As System.Windows.Forms.TextBox
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents fraDI As System.Windows.Forms.GroupBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdSave As System.Windows.Forms.Button
	Public WithEvents cmb As System.Windows.Forms.ComboBox
	Public WithEvents _txtFilter_1 As System.Windows.Forms.TextBox
	Public WithEvents _chkNTC_1 As System.Windows.Forms.CheckBox
	Public WithEvents _chkMAXMIN_1 As System.Windows.Forms.CheckBox
	Public WithEvents _optMode_3 As System.Windows.Forms.RadioButton
	Public WithEvents _optMode_2 As System.Windows.Forms.RadioButton
	Public WithEvents _chkActive_1 As System.Windows.Forms.CheckBox
	Public WithEvents _lblFilterTime_1 As System.Windows.Forms.Label
	Public WithEvents _fra_2 As System.Windows.Forms.GroupBox
	Public WithEvents _chkActive_0 As System.Windows.Forms.CheckBox
	Public WithEvents _optMode_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optMode_1 As System.Windows.Forms.RadioButton
	Public WithEvents _chkMAXMIN_0 As System.Windows.Forms.CheckBox
	Public WithEvents _chkNTC_0 As System.Windows.Forms.CheckBox
	Public WithEvents _txtFilter_0 As System.Windows.Forms.TextBox
	Public WithEvents _lblFilterTime_0 As System.Windows.Forms.Label
	Public WithEvents _fra_1 As System.Windows.Forms.GroupBox
	Public WithEvents lblType As System.Windows.Forms.Label
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents chkActive As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
	Public WithEvents chkMAXMIN As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
	Public WithEvents chkNTC As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
	Public WithEvents fra As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
	Public WithEvents lblFilterTime As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents optMode As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents txtData As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents txtFilter As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.fraPos = New System.Windows.Forms.GroupBox
		Me._txtData_3 = New System.Windows.Forms.TextBox
		Me._Label1_5 = New System.Windows.Forms.Label
		Me.fraDO = New System.Windows.Forms.GroupBox
		Me._chkActive_5 = New System.Windows.Forms.CheckBox
		Me._Label1_3 = New System.Windows.Forms.Label
		Me.fraPC = New System.Windows.Forms.GroupBox
		Me._chkActive_4 = New System.Windows.Forms.CheckBox
		Me._chkActive_3 = New System.Windows.Forms.CheckBox
		Me._Label1_4 = New System.Windows.Forms.Label
		Me.fraPWM = New System.Windows.Forms.GroupBox
		Me._txtData_2 = New System.Windows.Forms.TextBox
		Me._chkActive_2 = New System.Windows.Forms.CheckBox
		Me._txtData_1 = New System.Windows.Forms.TextBox
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me.fraDI = New System.Windows.Forms.GroupBox
		Me._txtData_0 = New System.Windows.Forms.TextBox
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdSave = New System.Windows.Forms.Button
		Me.cmb = New System.Windows.Forms.ComboBox
		Me._fra_2 = New System.Windows.Forms.GroupBox
		Me._txtFilter_1 = New System.Windows.Forms.TextBox
		Me._chkNTC_1 = New System.Windows.Forms.CheckBox
		Me._chkMAXMIN_1 = New System.Windows.Forms.CheckBox
		Me._optMode_3 = New System.Windows.Forms.RadioButton
		Me._optMode_2 = New System.Windows.Forms.RadioButton
		Me._chkActive_1 = New System.Windows.Forms.CheckBox
		Me._lblFilterTime_1 = New System.Windows.Forms.Label
		Me._fra_1 = New System.Windows.Forms.GroupBox
		Me._chkActive_0 = New System.Windows.Forms.CheckBox
		Me._optMode_0 = New System.Windows.Forms.RadioButton
		Me._optMode_1 = New System.Windows.Forms.RadioButton
		Me._chkMAXMIN_0 = New System.Windows.Forms.CheckBox
		Me._chkNTC_0 = New System.Windows.Forms.CheckBox
		Me._txtFilter_0 = New System.Windows.Forms.TextBox
		Me._lblFilterTime_0 = New System.Windows.Forms.Label
		Me.lblType = New System.Windows.Forms.Label
		Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.chkActive = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(components)
		Me.chkMAXMIN = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(components)
		Me.chkNTC = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(components)
		Me.fra = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(components)
		Me.lblFilterTime = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.optMode = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
		Me.txtData = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Me.txtFilter = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Me.fraPos.SuspendLayout()
		Me.fraDO.SuspendLayout()
		Me.fraPC.SuspendLayout()
		Me.fraPWM.SuspendLayout()
		Me.fraDI.SuspendLayout()
		Me._fra_2.SuspendLayout()
		Me._fra_1.SuspendLayout()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkMAXMIN, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkNTC, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.fra, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblFilterTime, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.optMode, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtData, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtFilter, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.fraPos.BackColor = System.Drawing.SystemColors.Control
		Me.fraPos.Controls.Add(Me._txtData_3)
		Me.fraPos.Controls.Add(Me._Label1_5)
		Me.fraPos.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraPos.Location = New System.Drawing.Point(17, 536)
		Me.fraPos.Name = "fraPos"
		Me.fraPos.Padding = New System.Windows.Forms.Padding(0)
		Me.fraPos.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraPos.Size = New System.Drawing.Size(420, 66)
		Me.fraPos.TabIndex = 36
		Me.fraPos.TabStop = False
		Me.fraPos.Text = "Pos"
		Me._txtData_3.AcceptsReturn = True
		Me._txtData_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtData_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtData_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtData.SetIndex(_txtData_3, CType(3, Short))
		Me._txtData_3.Location = New System.Drawing.Point(89, 29)
		Me._txtData_3.MaxLength = 0
		Me._txtData_3.Name = "_txtData_3"
		Me._txtData_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtData_3.Size = New System.Drawing.Size(91, 22)
		Me._txtData_3.TabIndex = 37
		Me._txtData_3.Text = "Text1"
		Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(_Label1_5, CType(5, Short))
		Me._Label1_5.Location = New System.Drawing.Point(15, 31)
		Me._Label1_5.Name = "_Label1_5"
		Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_5.Size = New System.Drawing.Size(64, 16)
		Me._Label1_5.TabIndex = 38
		Me._Label1_5.Text = "Filter time:"
		Me.fraDO.BackColor = System.Drawing.SystemColors.Control
		Me.fraDO.Controls.Add(Me._chkActive_5)
		Me.fraDO.Controls.Add(Me._Label1_3)
		Me.fraDO.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraDO.Location = New System.Drawing.Point(16, 454)
		Me.fraDO.Name = "fraDO"
		Me.fraDO.Padding = New System.Windows.Forms.Padding(0)
		Me.fraDO.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraDO.Size = New System.Drawing.Size(420, 66)
		Me.fraDO.TabIndex = 33
		Me.fraDO.TabStop = False
		Me.fraDO.Text = "DO"
		Me._chkActive_5.BackColor = System.Drawing.SystemColors.Control
		Me._chkActive_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkActive_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkActive.SetIndex(_chkActive_5, CType(5, Short))
		Me._chkActive_5.Location = New System.Drawing.Point(10, 27)
		Me._chkActive_5.Name = "_chkActive_5"
		Me._chkActive_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkActive_5.Size = New System.Drawing.Size(85, 15)
		Me._chkActive_5.TabIndex = 34
		Me._chkActive_5.Text = "Pulse Used"
		Me._chkActive_5.UseVisualStyleBackColor = False
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(_Label1_3, CType(3, Short))
		Me._Label1_3.Location = New System.Drawing.Point(108, 18)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(84, 16)
		Me._Label1_3.TabIndex = 35
		Me.fraPC.BackColor = System.Drawing.SystemColors.Control
		Me.fraPC.Controls.Add(Me._chkActive_4)
		Me.fraPC.Controls.Add(Me._chkActive_3)
		Me.fraPC.Controls.Add(Me._Label1_4)
		Me.fraPC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraPC.Location = New System.Drawing.Point(18, 375)
		Me.fraPC.Name = "fraPC"
		Me.fraPC.Padding = New System.Windows.Forms.Padding(0)
		Me.fraPC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraPC.Size = New System.Drawing.Size(420, 66)
		Me.fraPC.TabIndex = 29
		Me.fraPC.TabStop = False
		Me.fraPC.Text = "Pulsecounter"
		Me._chkActive_4.BackColor = System.Drawing.SystemColors.Control
		Me._chkActive_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkActive_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkActive.SetIndex(_chkActive_4, CType(4, Short))
		Me._chkActive_4.Location = New System.Drawing.Point(93, 27)
		Me._chkActive_4.Name = "_chkActive_4"
		Me._chkActive_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkActive_4.Size = New System.Drawing.Size(85, 15)
		Me._chkActive_4.TabIndex = 32
		Me._chkActive_4.Text = "Clock Active"
		Me._chkActive_4.UseVisualStyleBackColor = False
		Me._chkActive_3.BackColor = System.Drawing.SystemColors.Control
		Me._chkActive_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkActive_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkActive.SetIndex(_chkActive_3, CType(3, Short))
		Me._chkActive_3.Location = New System.Drawing.Point(10, 27)
		Me._chkActive_3.Name = "_chkActive_3"
		Me._chkActive_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkActive_3.Size = New System.Drawing.Size(85, 15)
		Me._chkActive_3.TabIndex = 30
		Me._chkActive_3.Text = "PC Used"
		Me._chkActive_3.UseVisualStyleBackColor = False
		Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(_Label1_4, CType(4, Short))
		Me._Label1_4.Location = New System.Drawing.Point(108, 18)
		Me._Label1_4.Name = "_Label1_4"
		Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_4.Size = New System.Drawing.Size(84, 16)
		Me._Label1_4.TabIndex = 31
		Me.fraPWM.BackColor = System.Drawing.SystemColors.Control
		Me.fraPWM.Controls.Add(Me._txtData_2)
		Me.fraPWM.Controls.Add(Me._chkActive_2)
		Me.fraPWM.Controls.Add(Me._txtData_1)
		Me.fraPWM.Controls.Add(Me._Label1_2)
		Me.fraPWM.Controls.Add(Me._Label1_1)
		Me.fraPWM.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraPWM.Location = New System.Drawing.Point(18, 300)
		Me.fraPWM.Name = "fraPWM"
		Me.fraPWM.Padding = New System.Windows.Forms.Padding(0)
		Me.fraPWM.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraPWM.Size = New System.Drawing.Size(420, 66)
		Me.fraPWM.TabIndex = 23
		Me.fraPWM.TabStop = False
		Me.fraPWM.Text = "PWM"
		Me._txtData_2.AcceptsReturn = True
		Me._txtData_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtData_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtData_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtData.SetIndex(_txtData_2, CType(2, Short))
		Me._txtData_2.Location = New System.Drawing.Point(200, 38)
		Me._txtData_2.MaxLength = 0
		Me._txtData_2.Name = "_txtData_2"
		Me._txtData_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtData_2.Size = New System.Drawing.Size(91, 22)
		Me._txtData_2.TabIndex = 27
		Me._txtData_2.Text = "Text1"
		Me._chkActive_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkActive_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkActive_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkActive.SetIndex(_chkActive_2, CType(2, Short))
		Me._chkActive_2.Location = New System.Drawing.Point(10, 19)
		Me._chkActive_2.Name = "_chkActive_2"
		Me._chkActive_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkActive_2.Size = New System.Drawing.Size(85, 15)
		Me._chkActive_2.TabIndex = 26
		Me._chkActive_2.Text = "PWM Used"
		Me._chkActive_2.UseVisualStyleBackColor = False
		Me._txtData_1.AcceptsReturn = True
		Me._txtData_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtData_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtData_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtData.SetIndex(_txtData_1, CType(1, Short))
		Me._txtData_1.Location = New System.Drawing.Point(200, 15)
		Me._txtData_1.MaxLength = 0
		Me._txtData_1.Name = "_txtData_1"
		Me._txtData_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtData_1.Size = New System.Drawing.Size(91, 22)
		Me._txtData_1.TabIndex = 24
		Me._txtData_1.Text = "Text1"
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(_Label1_2, CType(2, Short))
		Me._Label1_2.Location = New System.Drawing.Point(109, 40)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(84, 16)
		Me._Label1_2.TabIndex = 28
		Me._Label1_2.Text = "Pulselength max:"
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(_Label1_1, CType(1, Short))
		Me._Label1_1.Location = New System.Drawing.Point(108, 18)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(84, 16)
		Me._Label1_1.TabIndex = 25
		Me._Label1_1.Text = "Pulselength start:"
		Me.fraDI.BackColor = System.Drawing.SystemColors.Control
		Me.fraDI.Controls.Add(Me._txtData_0)
		Me.fraDI.Controls.Add(Me._Label1_0)
		Me.fraDI.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraDI.Location = New System.Drawing.Point(18, 232)
		Me.fraDI.Name = "fraDI"
		Me.fraDI.Padding = New System.Windows.Forms.Padding(0)
		Me.fraDI.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraDI.Size = New System.Drawing.Size(420, 66)
		Me.fraDI.TabIndex = 20
		Me.fraDI.TabStop = False
		Me.fraDI.Text = "DI"
		Me._txtData_0.AcceptsReturn = True
		Me._txtData_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtData_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtData_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtData.SetIndex(_txtData_0, CType(0, Short))
		Me._txtData_0.Location = New System.Drawing.Point(89, 29)
		Me._txtData_0.MaxLength = 0
		Me._txtData_0.Name = "_txtData_0"
		Me._txtData_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtData_0.Size = New System.Drawing.Size(91, 22)
		Me._txtData_0.TabIndex = 22
		Me._txtData_0.Text = "Text1"
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(_Label1_0, CType(0, Short))
		Me._Label1_0.Location = New System.Drawing.Point(15, 31)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(64, 16)
		Me._Label1_0.TabIndex = 21
		Me._Label1_0.Text = "Debounce:"
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(341, 174)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(96, 34)
		Me.cmdCancel.TabIndex = 19
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSave.Location = New System.Drawing.Point(238, 174)
		Me.cmdSave.Name = "cmdSave"
		Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSave.Size = New System.Drawing.Size(96, 34)
		Me.cmdSave.TabIndex = 18
		Me.cmdSave.Text = "Save"
		Me.cmdSave.UseVisualStyleBackColor = False
		Me.cmb.BackColor = System.Drawing.SystemColors.Window
		Me.cmb.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmb.Location = New System.Drawing.Point(58, 6)
		Me.cmb.Name = "cmb"
		Me.cmb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmb.Size = New System.Drawing.Size(216, 21)
		Me.cmb.TabIndex = 17
		Me._fra_2.BackColor = System.Drawing.SystemColors.Control
		Me._fra_2.Controls.Add(Me._txtFilter_1)
		Me._fra_2.Controls.Add(Me._chkNTC_1)
		Me._fra_2.Controls.Add(Me._chkMAXMIN_1)
		Me._fra_2.Controls.Add(Me._optMode_3)
		Me._fra_2.Controls.Add(Me._optMode_2)
		Me._fra_2.Controls.Add(Me._chkActive_1)
		Me._fra_2.Controls.Add(Me._lblFilterTime_1)
		Me._fra_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fra.SetIndex(_fra_2, CType(2, Short))
		Me._fra_2.Location = New System.Drawing.Point(17, 100)
		Me._fra_2.Name = "_fra_2"
		Me._fra_2.Padding = New System.Windows.Forms.Padding(0)
		Me._fra_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fra_2.Size = New System.Drawing.Size(420, 66)
		Me._fra_2.TabIndex = 8
		Me._fra_2.TabStop = False
		Me._fra_2.Text = "Signal 2"
		Me._txtFilter_1.AcceptsReturn = True
		Me._txtFilter_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtFilter_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtFilter_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFilter.SetIndex(_txtFilter_1, CType(1, Short))
		Me._txtFilter_1.Location = New System.Drawing.Point(343, 20)
		Me._txtFilter_1.MaxLength = 0
		Me._txtFilter_1.Name = "_txtFilter_1"
		Me._txtFilter_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtFilter_1.Size = New System.Drawing.Size(61, 19)
		Me._txtFilter_1.TabIndex = 14
		Me._txtFilter_1.Text = "Text1"
		Me._chkNTC_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkNTC_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkNTC_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNTC.SetIndex(_chkNTC_1, CType(1, Short))
		Me._chkNTC_1.Location = New System.Drawing.Point(185, 21)
		Me._chkNTC_1.Name = "_chkNTC_1"
		Me._chkNTC_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkNTC_1.Size = New System.Drawing.Size(71, 15)
		Me._chkNTC_1.TabIndex = 13
		Me._chkNTC_1.Text = "NTC Used"
		Me._chkNTC_1.UseVisualStyleBackColor = False
		Me._chkMAXMIN_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkMAXMIN_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkMAXMIN_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkMAXMIN.SetIndex(_chkMAXMIN_1, CType(1, Short))
		Me._chkMAXMIN_1.Location = New System.Drawing.Point(185, 40)
		Me._chkMAXMIN_1.Name = "_chkMAXMIN_1"
		Me._chkMAXMIN_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkMAXMIN_1.Size = New System.Drawing.Size(71, 15)
		Me._chkMAXMIN_1.TabIndex = 12
		Me._chkMAXMIN_1.Text = "Max/Min"
		Me._chkMAXMIN_1.UseVisualStyleBackColor = False
		Me._optMode_3.BackColor = System.Drawing.SystemColors.Control
		Me._optMode_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._optMode_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMode.SetIndex(_optMode_3, CType(3, Short))
		Me._optMode_3.Location = New System.Drawing.Point(97, 39)
		Me._optMode_3.Name = "_optMode_3"
		Me._optMode_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optMode_3.Size = New System.Drawing.Size(78, 15)
		Me._optMode_3.TabIndex = 11
		Me._optMode_3.TabStop = True
		Me._optMode_3.Text = "Current"
		Me._optMode_3.UseVisualStyleBackColor = False
		Me._optMode_2.BackColor = System.Drawing.SystemColors.Control
		Me._optMode_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._optMode_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMode.SetIndex(_optMode_2, CType(2, Short))
		Me._optMode_2.Location = New System.Drawing.Point(97, 21)
		Me._optMode_2.Name = "_optMode_2"
		Me._optMode_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optMode_2.Size = New System.Drawing.Size(78, 15)
		Me._optMode_2.TabIndex = 10
		Me._optMode_2.TabStop = True
		Me._optMode_2.Text = "Voltage"
		Me._optMode_2.UseVisualStyleBackColor = False
		Me._chkActive_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkActive_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkActive_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkActive.SetIndex(_chkActive_1, CType(1, Short))
		Me._chkActive_1.Location = New System.Drawing.Point(11, 21)
		Me._chkActive_1.Name = "_chkActive_1"
		Me._chkActive_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkActive_1.Size = New System.Drawing.Size(71, 15)
		Me._chkActive_1.TabIndex = 9
		Me._chkActive_1.Text = "Active"
		Me._chkActive_1.UseVisualStyleBackColor = False
		Me._lblFilterTime_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblFilterTime_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblFilterTime_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFilterTime.SetIndex(_lblFilterTime_1, CType(1, Short))
		Me._lblFilterTime_1.Location = New System.Drawing.Point(284, 21)
		Me._lblFilterTime_1.Name = "_lblFilterTime_1"
		Me._lblFilterTime_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblFilterTime_1.Size = New System.Drawing.Size(64, 13)
		Me._lblFilterTime_1.TabIndex = 15
		Me._lblFilterTime_1.Text = "Filter time:"
		Me._fra_1.BackColor = System.Drawing.SystemColors.Control
		Me._fra_1.Controls.Add(Me._chkActive_0)
		Me._fra_1.Controls.Add(Me._optMode_0)
		Me._fra_1.Controls.Add(Me._optMode_1)
		Me._fra_1.Controls.Add(Me._chkMAXMIN_0)
		Me._fra_1.Controls.Add(Me._chkNTC_0)
		Me._fra_1.Controls.Add(Me._txtFilter_0)
		Me._fra_1.Controls.Add(Me._lblFilterTime_0)
		Me._fra_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fra.SetIndex(_fra_1, CType(1, Short))
		Me._fra_1.Location = New System.Drawing.Point(17, 31)
		Me._fra_1.Name = "_fra_1"
		Me._fra_1.Padding = New System.Windows.Forms.Padding(0)
		Me._fra_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fra_1.Size = New System.Drawing.Size(420, 63)
		Me._fra_1.TabIndex = 0
		Me._fra_1.TabStop = False
		Me._fra_1.Text = "Signal 1"
		Me._chkActive_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkActive_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkActive_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkActive.SetIndex(_chkActive_0, CType(0, Short))
		Me._chkActive_0.Location = New System.Drawing.Point(11, 23)
		Me._chkActive_0.Name = "_chkActive_0"
		Me._chkActive_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkActive_0.Size = New System.Drawing.Size(71, 15)
		Me._chkActive_0.TabIndex = 6
		Me._chkActive_0.Text = "Active"
		Me._chkActive_0.UseVisualStyleBackColor = False
		Me._optMode_0.BackColor = System.Drawing.SystemColors.Control
		Me._optMode_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optMode_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMode.SetIndex(_optMode_0, CType(0, Short))
		Me._optMode_0.Location = New System.Drawing.Point(97, 23)
		Me._optMode_0.Name = "_optMode_0"
		Me._optMode_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optMode_0.Size = New System.Drawing.Size(78, 15)
		Me._optMode_0.TabIndex = 5
		Me._optMode_0.TabStop = True
		Me._optMode_0.Text = "Voltage"
		Me._optMode_0.UseVisualStyleBackColor = False
		Me._optMode_1.BackColor = System.Drawing.SystemColors.Control
		Me._optMode_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optMode_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMode.SetIndex(_optMode_1, CType(1, Short))
		Me._optMode_1.Location = New System.Drawing.Point(98, 39)
		Me._optMode_1.Name = "_optMode_1"
		Me._optMode_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optMode_1.Size = New System.Drawing.Size(78, 15)
		Me._optMode_1.TabIndex = 4
		Me._optMode_1.TabStop = True
		Me._optMode_1.Text = "Current"
		Me._optMode_1.UseVisualStyleBackColor = False
		Me._chkMAXMIN_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkMAXMIN_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkMAXMIN_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkMAXMIN.SetIndex(_chkMAXMIN_0, CType(0, Short))
		Me._chkMAXMIN_0.Location = New System.Drawing.Point(181, 23)
		Me._chkMAXMIN_0.Name = "_chkMAXMIN_0"
		Me._chkMAXMIN_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkMAXMIN_0.Size = New System.Drawing.Size(71, 15)
		Me._chkMAXMIN_0.TabIndex = 3
		Me._chkMAXMIN_0.Text = "Max/Min"
		Me._chkMAXMIN_0.UseVisualStyleBackColor = False
		Me._chkNTC_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkNTC_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkNTC_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNTC.SetIndex(_chkNTC_0, CType(0, Short))
		Me._chkNTC_0.Location = New System.Drawing.Point(181, 39)
		Me._chkNTC_0.Name = "_chkNTC_0"
		Me._chkNTC_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkNTC_0.Size = New System.Drawing.Size(71, 15)
		Me._chkNTC_0.TabIndex = 2
		Me._chkNTC_0.Text = "NTC Used"
		Me._chkNTC_0.UseVisualStyleBackColor = False
		Me._txtFilter_0.AcceptsReturn = True
		Me._txtFilter_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtFilter_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtFilter_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFilter.SetIndex(_txtFilter_0, CType(0, Short))
		Me._txtFilter_0.Location = New System.Drawing.Point(341, 22)
		Me._txtFilter_0.MaxLength = 0
		Me._txtFilter_0.Name = "_txtFilter_0"
		Me._txtFilter_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtFilter_0.Size = New System.Drawing.Size(59, 19)
		Me._txtFilter_0.TabIndex = 1
		Me._txtFilter_0.Text = "Text1"
		Me._lblFilterTime_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblFilterTime_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblFilterTime_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFilterTime.SetIndex(_lblFilterTime_0, CType(0, Short))
		Me._lblFilterTime_0.Location = New System.Drawing.Point(284, 23)
		Me._lblFilterTime_0.Name = "_lblFilterTime_0"
		Me._lblFilterTime_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblFilterTime_0.Size = New System.Drawing.Size(64, 13)
		Me._lblFilterTime_0.TabIndex = 7
		Me._lblFilterTime_0.Text = "Filter time:"
		Me.lblType.BackColor = System.Drawing.SystemColors.Control
		Me.lblType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblType.Location = New System.Drawing.Point(18, 9)
		Me.lblType.Name = "lblType"
		Me.lblType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblType.Size = New System.Drawing.Size(125, 16)
		Me.lblType.TabIndex = 16
		Me.lblType.Text = "Type:"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(458, 220)
		Me.Controls.Add(Me.fraPos)
		Me.Controls.Add(Me.fraDO)
		Me.Controls.Add(Me.fraPC)
		Me.Controls.Add(Me.fraPWM)
		Me.Controls.Add(Me.fraDI)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdSave)
		Me.Controls.Add(Me.cmb)
		Me.Controls.Add(Me._fra_2)
		Me.Controls.Add(Me._fra_1)
		Me.Controls.Add(Me.lblType)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 25)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmAISetup"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Analog IN Channel"
		Me.fraPos.ResumeLayout(False)
		Me.fraDO.ResumeLayout(False)
		Me.fraPC.ResumeLayout(False)
		Me.fraPWM.ResumeLayout(False)
		Me.fraDI.ResumeLayout(False)
		Me._fra_2.ResumeLayout(False)
		Me._fra_1.ResumeLayout(False)
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkMAXMIN, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkNTC, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.fra, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblFilterTime, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.optMode, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtData, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtFilter, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class
