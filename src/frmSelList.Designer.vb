<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelList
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
	Public WithEvents _lv_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents _lv_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
	Public WithEvents lv As System.Windows.Forms.ListView
	Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSelList))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.lv = New System.Windows.Forms.ListView
		Me._lv_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		Me._lv_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
		Me.ImageList1 = New System.Windows.Forms.ImageList
		Me.lv.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Select program to include"
		Me.ClientSize = New System.Drawing.Size(481, 335)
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
		Me.Name = "frmSelList"
		Me.lv.Size = New System.Drawing.Size(475, 330)
		Me.lv.Location = New System.Drawing.Point(3, 2)
		Me.lv.TabIndex = 0
		Me.lv.View = System.Windows.Forms.View.Details
		Me.lv.LabelEdit = False
		Me.lv.LabelWrap = True
		Me.lv.HideSelection = True
		Me.lv.FullRowSelect = True
		Me.lv.LargeImageList = Me.ImageList1
		Me.lv.SmallImageList = Me.ImageList1
		Me.lv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lv.BackColor = System.Drawing.SystemColors.Window
		Me.lv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lv.Name = "lv"
		Me._lv_ColumnHeader_1.Text = "P.NR."
		Me._lv_ColumnHeader_1.Width = 170
		Me._lv_ColumnHeader_2.Text = "Description"
		Me._lv_ColumnHeader_2.Width = 170
		Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
		Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(192, 192, 192)
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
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
		Me.Controls.Add(lv)
		Me.lv.Columns.Add(_lv_ColumnHeader_1)
		Me.lv.Columns.Add(_lv_ColumnHeader_2)
		Me.lv.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
