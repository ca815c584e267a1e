<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmQSync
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
    Public WithEvents mnuAbort As System.Windows.Forms.Button
    Public WithEvents tmrEnd As System.Windows.Forms.Timer
    Public WithEvents tmrStart As System.Windows.Forms.Timer
    Public WithEvents pg As System.Windows.Forms.ProgressBar
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.mnuAbort = New System.Windows.Forms.Button()
        Me.tmrEnd = New System.Windows.Forms.Timer(components)
        Me.tmrStart = New System.Windows.Forms.Timer(components)
        Me.pg = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'mnuAbort
        '
        Me.mnuAbort.BackColor = System.Drawing.SystemColors.Control
        Me.mnuAbort.Cursor = System.Windows.Forms.Cursors.Default
        Me.mnuAbort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.mnuAbort.Location = New System.Drawing.Point(181, 49)
        Me.mnuAbort.Name = "mnuAbort"
        Me.mnuAbort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mnuAbort.Size = New System.Drawing.Size(65, 23)
        Me.mnuAbort.TabIndex = 1
        Me.mnuAbort.Text = "Abort"
        Me.mnuAbort.UseVisualStyleBackColor = False
        '
        'tmrEnd
        '
        Me.tmrEnd.Interval = 1
        '
        'tmrStart
        '
        Me.tmrStart.Interval = 1
        '
        'pg
        '
        Me.pg.Location = New System.Drawing.Point(14, 56)
        Me.pg.Name = "pg"
        Me.pg.Size = New System.Drawing.Size(156, 13)
        Me.pg.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(17, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(195, 34)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'frmQSync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(245, 71)
        Me.ControlBox = False
        Me.Controls.Add(Me.mnuAbort)
        Me.Controls.Add(Me.pg)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmQSync"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Progress.."
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
