<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmChooseMod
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
	Public WithEvents lv As System.Windows.Forms.ListView
	Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChooseMod))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.lv = New System.Windows.Forms.ListView()
		Me.ImageList1 = New System.Windows.Forms.ImageList(components)
		Me.SuspendLayout()
		'
		'lv
		'
		Me.lv.BackColor = System.Drawing.SystemColors.Window
		Me.lv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lv.LargeImageList = Me.ImageList1
		Me.lv.Location = New System.Drawing.Point(3, 4)
		Me.lv.Name = "lv"
		Me.lv.Size = New System.Drawing.Size(636, 360)
		Me.lv.SmallImageList = Me.ImageList1
		Me.lv.Sorting = System.Windows.Forms.SortOrder.Ascending
		Me.lv.TabIndex = 0
		Me.lv.UseCompatibleStateImageBehavior = False
		Me.lv.View = System.Windows.Forms.View.List
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ImageList1.Images.SetKeyName(0, "r1")
		Me.ImageList1.Images.SetKeyName(1, "r2")
		Me.ImageList1.Images.SetKeyName(2, "r3")
		Me.ImageList1.Images.SetKeyName(3, "r4")
		Me.ImageList1.Images.SetKeyName(4, "r5")
		'
		'frmChooseMod
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(648, 374)
		Me.Controls.Add(Me.lv)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Location = New System.Drawing.Point(3, 25)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmChooseMod"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Select module"
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
