<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModSelModel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmModSelModel))
        Me.lv = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lv
        '
        Me.lv.BackColor = System.Drawing.SystemColors.Window
        Me.lv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lv.FullRowSelect = True
        Me.lv.HideSelection = False
        Me.lv.Location = New System.Drawing.Point(0, 0)
        Me.lv.MultiSelect = False
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(403, 247)
        Me.lv.SmallImageList = Me.ImageList1
        Me.lv.TabIndex = 3
        Me.lv.UseCompatibleStateImageBehavior = False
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
        Me.ImageList1.Images.SetKeyName(32, "model")
        Me.ImageList1.Images.SetKeyName(33, "model2")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 247)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(403, 34)
        Me.Panel1.TabIndex = 4
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(318, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(73, 28)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(239, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(73, 28)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmModSelModel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(403, 281)
        Me.Controls.Add(Me.lv)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmModSelModel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select model...."
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lv As System.Windows.Forms.ListView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
