<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConns
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmConns))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.lv = New System.Windows.Forms.ListView
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmConns
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Connected modules"
        Me.ClientSize = New System.Drawing.Size(240, 369)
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
        Me.Name = "frmConns"
        '
        'lv
        '
        Me.lv.Size = New System.Drawing.Size(233, 362)
        Me.lv.Location = New System.Drawing.Point(3, 2)
        Me.lv.TabIndex = 0
        Me.lv.View = System.Windows.Forms.View.Details
        Me.lv.LabelEdit = False
        Me.lv.LabelWrap = True
        Me.lv.HideSelection = True
        Me.lv.LargeImageList = Me.ImageList1
        Me.lv.SmallImageList = Me.ImageList1
        Me.lv.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lv.BackColor = System.Drawing.SystemColors.Window
        Me.lv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lv.Name = "lv"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.Images.SetKeyName(0, "r1")
        Me.ImageList1.Images.SetKeyName(1, "r2")
        Me.ImageList1.Images.SetKeyName(2, "r3")
        Me.ImageList1.Images.SetKeyName(3, "r4")
        Me.ImageList1.Images.SetKeyName(4, "r7")
        Me.ImageList1.Images.SetKeyName(5, "r5")
        Me.Controls.Add(Me.lv)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
