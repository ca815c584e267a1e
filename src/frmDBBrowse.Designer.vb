<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBBrowse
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
	Public WithEvents _Opt_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Opt_0 As System.Windows.Forms.RadioButton
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents tv As System.Windows.Forms.TreeView
    Public WithEvents lv As System.Windows.Forms.ListView
	Public WithEvents Opt As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDBBrowse))
Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
Me.Frame1 = New System.Windows.Forms.Panel
Me._Opt_1 = New System.Windows.Forms.RadioButton
Me._Opt_0 = New System.Windows.Forms.RadioButton
Me.cmdCancel = New System.Windows.Forms.Button
Me.cmdOK = New System.Windows.Forms.Button
Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
Me.tv = New System.Windows.Forms.TreeView
Me.lv = New System.Windows.Forms.ListView
Me.Opt = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
Me.Frame1.SuspendLayout()
CType(Me.Opt, System.ComponentModel.ISupportInitialize).BeginInit()
Me.SuspendLayout()
'
'Frame1
'
Me.Frame1.BackColor = System.Drawing.SystemColors.Control
Me.Frame1.Controls.Add(Me._Opt_1)
Me.Frame1.Controls.Add(Me._Opt_0)
Me.Frame1.Controls.Add(Me.cmdCancel)
Me.Frame1.Controls.Add(Me.cmdOK)
Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame1.Location = New System.Drawing.Point(9, 317)
Me.Frame1.Name = "Frame1"
Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame1.Size = New System.Drawing.Size(660, 36)
Me.Frame1.TabIndex = 2
Me.Frame1.Text = "Frame1"
'
'_Opt_1
'
Me._Opt_1.BackColor = System.Drawing.SystemColors.Control
Me._Opt_1.Cursor = System.Windows.Forms.Cursors.Default
Me._Opt_1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Opt.SetIndex(Me._Opt_1, CType(1, Short))
Me._Opt_1.Location = New System.Drawing.Point(382, 11)
Me._Opt_1.Name = "_Opt_1"
Me._Opt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Opt_1.Size = New System.Drawing.Size(119, 17)
Me._Opt_1.TabIndex = 6
Me._Opt_1.TabStop = True
Me._Opt_1.Text = "Write to database"
Me._Opt_1.UseVisualStyleBackColor = False
Me._Opt_1.Visible = False
'
'_Opt_0
'
Me._Opt_0.BackColor = System.Drawing.SystemColors.Control
Me._Opt_0.Cursor = System.Windows.Forms.Cursors.Default
Me._Opt_0.ForeColor = System.Drawing.SystemColors.ControlText
Me.Opt.SetIndex(Me._Opt_0, CType(0, Short))
Me._Opt_0.Location = New System.Drawing.Point(242, 11)
Me._Opt_0.Name = "_Opt_0"
Me._Opt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Opt_0.Size = New System.Drawing.Size(119, 17)
Me._Opt_0.TabIndex = 5
Me._Opt_0.TabStop = True
Me._Opt_0.Text = "Read from database"
Me._Opt_0.UseVisualStyleBackColor = False
Me._Opt_0.Visible = False
'
'cmdCancel
'
Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdCancel.Location = New System.Drawing.Point(591, 5)
Me.cmdCancel.Name = "cmdCancel"
Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdCancel.Size = New System.Drawing.Size(65, 26)
Me.cmdCancel.TabIndex = 4
Me.cmdCancel.Text = "Cancel"
Me.cmdCancel.UseVisualStyleBackColor = False
'
'cmdOK
'
Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdOK.Location = New System.Drawing.Point(519, 4)
Me.cmdOK.Name = "cmdOK"
Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdOK.Size = New System.Drawing.Size(65, 26)
Me.cmdOK.TabIndex = 3
Me.cmdOK.Text = "OK"
Me.cmdOK.UseVisualStyleBackColor = False
'
'ImageList1
'
Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
Me.ImageList1.Images.SetKeyName(0, "r1")
Me.ImageList1.Images.SetKeyName(1, "sysinfo")
Me.ImageList1.Images.SetKeyName(2, "da")
Me.ImageList1.Images.SetKeyName(3, "aa")
Me.ImageList1.Images.SetKeyName(4, "r2")
Me.ImageList1.Images.SetKeyName(5, "r3")
Me.ImageList1.Images.SetKeyName(6, "r4")
Me.ImageList1.Images.SetKeyName(7, "r5")
Me.ImageList1.Images.SetKeyName(8, "r10")
Me.ImageList1.Images.SetKeyName(9, "ba")
Me.ImageList1.Images.SetKeyName(10, "ea")
Me.ImageList1.Images.SetKeyName(11, "com")
Me.ImageList1.Images.SetKeyName(12, "clocks")
Me.ImageList1.Images.SetKeyName(13, "net")
Me.ImageList1.Images.SetKeyName(14, "iocard")
Me.ImageList1.Images.SetKeyName(15, "io")
Me.ImageList1.Images.SetKeyName(16, "disppacs")
Me.ImageList1.Images.SetKeyName(17, "disppac")
Me.ImageList1.Images.SetKeyName(18, "dispmedia")
Me.ImageList1.Images.SetKeyName(19, "mem")
Me.ImageList1.Images.SetKeyName(20, "memprog")
Me.ImageList1.Images.SetKeyName(21, "cpu")
Me.ImageList1.Images.SetKeyName(22, "mess")
Me.ImageList1.Images.SetKeyName(23, "siox")
Me.ImageList1.Images.SetKeyName(24, "passwords")
Me.ImageList1.Images.SetKeyName(25, "systemset")
Me.ImageList1.Images.SetKeyName(26, "date")
Me.ImageList1.Images.SetKeyName(27, "mtcp")
Me.ImageList1.Images.SetKeyName(28, "mtcpg")
Me.ImageList1.Images.SetKeyName(29, "mtcpq")
Me.ImageList1.Images.SetKeyName(30, "dbsaved")
Me.ImageList1.Images.SetKeyName(31, "uconf")
Me.ImageList1.Images.SetKeyName(32, "dispfolder")
'
'tv
'
Me.tv.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.tv.HideSelection = False
Me.tv.ImageIndex = 0
Me.tv.ImageList = Me.ImageList1
Me.tv.Indent = 24
Me.tv.Location = New System.Drawing.Point(3, 2)
Me.tv.Name = "tv"
Me.tv.SelectedImageIndex = 0
Me.tv.Size = New System.Drawing.Size(177, 309)
Me.tv.TabIndex = 0
'
'lv
'
Me.lv.BackColor = System.Drawing.SystemColors.Window
Me.lv.ForeColor = System.Drawing.SystemColors.WindowText
Me.lv.FullRowSelect = True
Me.lv.HideSelection = False
Me.lv.LargeImageList = Me.ImageList1
Me.lv.Location = New System.Drawing.Point(186, 3)
Me.lv.Name = "lv"
Me.lv.Size = New System.Drawing.Size(479, 316)
Me.lv.SmallImageList = Me.ImageList1
Me.lv.TabIndex = 1
Me.lv.UseCompatibleStateImageBehavior = False
'
'frmDBBrowse
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.SystemColors.Control
Me.ClientSize = New System.Drawing.Size(674, 353)
Me.Controls.Add(Me.Frame1)
Me.Controls.Add(Me.tv)
Me.Controls.Add(Me.lv)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
Me.Location = New System.Drawing.Point(3, 25)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "frmDBBrowse"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ShowInTaskbar = False
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
Me.Text = "Browse database"
Me.Frame1.ResumeLayout(False)
CType(Me.Opt, System.ComponentModel.ISupportInitialize).EndInit()
Me.ResumeLayout(False)

End Sub
#End Region
End Class
