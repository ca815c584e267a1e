<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmLogTab
	Inherits System.Windows.Forms.Form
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
	Public WithEvents lv As System.Windows.Forms.ListView
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.lv = New System.Windows.Forms.ListView
		Me._lv_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		Me.SuspendLayout()
		Me.lv.AllowColumnReorder = True
		Me.lv.BackColor = System.Drawing.SystemColors.Window
		Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lv_ColumnHeader_1})
		Me.lv.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lv.Location = New System.Drawing.Point(0, 0)
		Me.lv.Name = "lv"
		Me.lv.Size = New System.Drawing.Size(913, 371)
		Me.lv.TabIndex = 0
		Me.lv.UseCompatibleStateImageBehavior = False
		Me.lv.View = System.Windows.Forms.View.Details
		Me._lv_ColumnHeader_1.Text = "Time"
		Me._lv_ColumnHeader_1.Width = 170
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(913, 371)
		Me.Controls.Add(lv)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Location = New System.Drawing.Point(8, 30)
		Me.MinimizeBox = False
		Me.Name = "frmLogTab"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Log values"
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class
