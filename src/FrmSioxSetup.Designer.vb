<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSioxSetup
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
    Public WithEvents _txtFilter_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtFilter_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtFilter_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents cmb As System.Windows.Forms.ComboBox
    Public WithEvents _lblFilterTime_2 As System.Windows.Forms.Label
    Public WithEvents _lblFilterTime_1 As System.Windows.Forms.Label
    Public WithEvents _lblFilterTime_0 As System.Windows.Forms.Label
    Public WithEvents lblType As System.Windows.Forms.Label
    Public WithEvents lblFilterTime As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents txtFilter As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSioxSetup))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me._txtFilter_2 = New System.Windows.Forms.TextBox
        Me._txtFilter_1 = New System.Windows.Forms.TextBox
        Me._txtFilter_0 = New System.Windows.Forms.TextBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmb = New System.Windows.Forms.ComboBox
        Me._lblFilterTime_2 = New System.Windows.Forms.Label
        Me._lblFilterTime_1 = New System.Windows.Forms.Label
        Me._lblFilterTime_0 = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.lblFilterTime = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me.txtFilter = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        CType(Me.lblFilterTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Siox module adress"
        Me.ClientSize = New System.Drawing.Size(249, 154)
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
        Me.Name = "frmSioxSetup"
        Me._txtFilter_2.AutoSize = False
        Me._txtFilter_2.Size = New System.Drawing.Size(94, 19)
        Me._txtFilter_2.Location = New System.Drawing.Point(144, 87)
        Me._txtFilter_2.TabIndex = 9
        Me._txtFilter_2.Text = "Text1"
        Me._txtFilter_2.AcceptsReturn = True
        Me._txtFilter_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me._txtFilter_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtFilter_2.CausesValidation = True
        Me._txtFilter_2.Enabled = True
        Me._txtFilter_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFilter_2.HideSelection = True
        Me._txtFilter_2.ReadOnly = False
        Me._txtFilter_2.MaxLength = 0
        Me._txtFilter_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFilter_2.MultiLine = False
        Me._txtFilter_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFilter_2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._txtFilter_2.TabStop = True
        Me._txtFilter_2.Visible = True
        Me._txtFilter_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._txtFilter_2.Name = "_txtFilter_2"
        Me._txtFilter_1.AutoSize = False
        Me._txtFilter_1.Size = New System.Drawing.Size(94, 19)
        Me._txtFilter_1.Location = New System.Drawing.Point(144, 63)
        Me._txtFilter_1.TabIndex = 7
        Me._txtFilter_1.Text = "Text1"
        Me._txtFilter_1.AcceptsReturn = True
        Me._txtFilter_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me._txtFilter_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtFilter_1.CausesValidation = True
        Me._txtFilter_1.Enabled = True
        Me._txtFilter_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFilter_1.HideSelection = True
        Me._txtFilter_1.ReadOnly = False
        Me._txtFilter_1.MaxLength = 0
        Me._txtFilter_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFilter_1.MultiLine = False
        Me._txtFilter_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFilter_1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._txtFilter_1.TabStop = True
        Me._txtFilter_1.Visible = True
        Me._txtFilter_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._txtFilter_1.Name = "_txtFilter_1"
        Me._txtFilter_0.AutoSize = False
        Me._txtFilter_0.Size = New System.Drawing.Size(94, 19)
        Me._txtFilter_0.Location = New System.Drawing.Point(144, 38)
        Me._txtFilter_0.TabIndex = 5
        Me._txtFilter_0.Text = "Text1"
        Me._txtFilter_0.AcceptsReturn = True
        Me._txtFilter_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me._txtFilter_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtFilter_0.CausesValidation = True
        Me._txtFilter_0.Enabled = True
        Me._txtFilter_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFilter_0.HideSelection = True
        Me._txtFilter_0.ReadOnly = False
        Me._txtFilter_0.MaxLength = 0
        Me._txtFilter_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFilter_0.MultiLine = False
        Me._txtFilter_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFilter_0.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._txtFilter_0.TabStop = True
        Me._txtFilter_0.Visible = True
        Me._txtFilter_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._txtFilter_0.Name = "_txtFilter_0"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.Size = New System.Drawing.Size(85, 25)
        Me.cmdCancel.Location = New System.Drawing.Point(129, 120)
        Me.cmdCancel.TabIndex = 3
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
        Me.cmdSave.Size = New System.Drawing.Size(85, 25)
        Me.cmdSave.Location = New System.Drawing.Point(32, 120)
        Me.cmdSave.TabIndex = 2
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.CausesValidation = True
        Me.cmdSave.Enabled = True
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.TabStop = True
        Me.cmdSave.Name = "cmdSave"
        Me.cmb.Size = New System.Drawing.Size(94, 21)
        Me.cmb.Location = New System.Drawing.Point(145, 8)
        Me.cmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb.TabIndex = 1
        Me.cmb.BackColor = System.Drawing.SystemColors.Window
        Me.cmb.CausesValidation = True
        Me.cmb.Enabled = True
        Me.cmb.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb.IntegralHeight = True
        Me.cmb.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb.Sorted = False
        Me.cmb.TabStop = True
        Me.cmb.Visible = True
        Me.cmb.Name = "cmb"
        Me._lblFilterTime_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblFilterTime_2.Text = "Nr. of digital inputs:"
        Me._lblFilterTime_2.Size = New System.Drawing.Size(124, 13)
        Me._lblFilterTime_2.Location = New System.Drawing.Point(6, 89)
        Me._lblFilterTime_2.TabIndex = 8
        Me._lblFilterTime_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblFilterTime_2.Enabled = True
        Me._lblFilterTime_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFilterTime_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFilterTime_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFilterTime_2.UseMnemonic = True
        Me._lblFilterTime_2.Visible = True
        Me._lblFilterTime_2.AutoSize = False
        Me._lblFilterTime_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lblFilterTime_2.Name = "_lblFilterTime_2"
        Me._lblFilterTime_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblFilterTime_1.Text = "AO active until channel:"
        Me._lblFilterTime_1.Size = New System.Drawing.Size(124, 13)
        Me._lblFilterTime_1.Location = New System.Drawing.Point(7, 65)
        Me._lblFilterTime_1.TabIndex = 6
        Me._lblFilterTime_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblFilterTime_1.Enabled = True
        Me._lblFilterTime_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFilterTime_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFilterTime_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFilterTime_1.UseMnemonic = True
        Me._lblFilterTime_1.Visible = True
        Me._lblFilterTime_1.AutoSize = False
        Me._lblFilterTime_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lblFilterTime_1.Name = "_lblFilterTime_1"
        Me._lblFilterTime_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblFilterTime_0.Text = "AI active until channel:"
        Me._lblFilterTime_0.Size = New System.Drawing.Size(124, 13)
        Me._lblFilterTime_0.Location = New System.Drawing.Point(7, 40)
        Me._lblFilterTime_0.TabIndex = 4
        Me._lblFilterTime_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblFilterTime_0.Enabled = True
        Me._lblFilterTime_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFilterTime_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFilterTime_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFilterTime_0.UseMnemonic = True
        Me._lblFilterTime_0.Visible = True
        Me._lblFilterTime_0.AutoSize = False
        Me._lblFilterTime_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lblFilterTime_0.Name = "_lblFilterTime_0"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblType.Text = "Module type:"
        Me.lblType.Size = New System.Drawing.Size(124, 13)
        Me.lblType.Location = New System.Drawing.Point(7, 11)
        Me.lblType.TabIndex = 0
        Me.lblType.BackColor = System.Drawing.SystemColors.Control
        Me.lblType.Enabled = True
        Me.lblType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblType.UseMnemonic = True
        Me.lblType.Visible = True
        Me.lblType.AutoSize = False
        Me.lblType.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblType.Name = "lblType"
        Me.Controls.Add(_txtFilter_2)
        Me.Controls.Add(_txtFilter_1)
        Me.Controls.Add(_txtFilter_0)
        Me.Controls.Add(cmdCancel)
        Me.Controls.Add(cmdSave)
        Me.Controls.Add(cmb)
        Me.Controls.Add(_lblFilterTime_2)
        Me.Controls.Add(_lblFilterTime_1)
        Me.Controls.Add(_lblFilterTime_0)
        Me.Controls.Add(lblType)
        Me.lblFilterTime.SetIndex(_lblFilterTime_2, CType(2, Short))
        Me.lblFilterTime.SetIndex(_lblFilterTime_1, CType(1, Short))
        Me.lblFilterTime.SetIndex(_lblFilterTime_0, CType(0, Short))
        Me.txtFilter.SetIndex(_txtFilter_2, CType(2, Short))
        Me.txtFilter.SetIndex(_txtFilter_1, CType(1, Short))
        Me.txtFilter.SetIndex(_txtFilter_0, CType(0, Short))
        CType(Me.txtFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFilterTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class
