<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUnitProps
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._lbl_0 = New System.Windows.Forms.Label()
        Me.txtHost = New System.Windows.Forms.TextBox()
        Me._lbl_1 = New System.Windows.Forms.Label()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me._lbl_2 = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me._lbl_3 = New System.Windows.Forms.Label()
        Me.txtUnitNr = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        '_lbl_0
        '
        Me._lbl_0.Location = New System.Drawing.Point(12, 15)
        Me._lbl_0.Name = "_lbl_0"
        Me._lbl_0.Size = New System.Drawing.Size(150, 18)
        Me._lbl_0.TabIndex = 0
        Me._lbl_0.Text = "Host:"
        '
        'txtHost
        '
        Me.txtHost.Location = New System.Drawing.Point(170, 12)
        Me.txtHost.Name = "txtHost"
        Me.txtHost.Size = New System.Drawing.Size(215, 20)
        Me.txtHost.TabIndex = 1
        '
        '_lbl_1
        '
        Me._lbl_1.Location = New System.Drawing.Point(12, 42)
        Me._lbl_1.Name = "_lbl_1"
        Me._lbl_1.Size = New System.Drawing.Size(150, 18)
        Me._lbl_1.TabIndex = 2
        Me._lbl_1.Text = "Portnumber:"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(170, 39)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(80, 20)
        Me.txtPort.TabIndex = 3
        '
        '_lbl_2
        '
        Me._lbl_2.Location = New System.Drawing.Point(12, 69)
        Me._lbl_2.Name = "_lbl_2"
        Me._lbl_2.Size = New System.Drawing.Size(150, 18)
        Me._lbl_2.TabIndex = 4
        Me._lbl_2.Text = "Description:"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(170, 66)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(215, 20)
        Me.txtDescription.TabIndex = 5
        '
        '_lbl_3
        '
        Me._lbl_3.Location = New System.Drawing.Point(12, 96)
        Me._lbl_3.Name = "_lbl_3"
        Me._lbl_3.Size = New System.Drawing.Size(150, 18)
        Me._lbl_3.TabIndex = 6
        Me._lbl_3.Text = "Unitnumber:"
        '
        'txtUnitNr
        '
        Me.txtUnitNr.Location = New System.Drawing.Point(170, 93)
        Me.txtUnitNr.Name = "txtUnitNr"
        Me.txtUnitNr.Size = New System.Drawing.Size(80, 20)
        Me.txtUnitNr.TabIndex = 7
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(110, 130)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 26)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "OK"
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(210, 130)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(80, 26)
        Me.Command1.TabIndex = 9
        Me.Command1.Text = "Cancel"
        '
        'frmUnitProps
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 170)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtUnitNr)
        Me.Controls.Add(Me._lbl_3)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me._lbl_2)
        Me.Controls.Add(Me.txtPort)
        Me.Controls.Add(Me._lbl_1)
        Me.Controls.Add(Me.txtHost)
        Me.Controls.Add(Me._lbl_0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.Command1
        Me.Name = "frmUnitProps"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Unit properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents _lbl_0 As System.Windows.Forms.Label
    Friend WithEvents txtHost As System.Windows.Forms.TextBox
    Friend WithEvents _lbl_1 As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents _lbl_2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents _lbl_3 As System.Windows.Forms.Label
    Friend WithEvents txtUnitNr As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
End Class
