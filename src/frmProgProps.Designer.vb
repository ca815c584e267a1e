<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgProps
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
        Me.txtNr = New System.Windows.Forms.TextBox()
        Me._lbl_1 = New System.Windows.Forms.Label()
        Me.cmbClock = New System.Windows.Forms.ComboBox()
        Me._lbl_2 = New System.Windows.Forms.Label()
        Me.txtPriority = New System.Windows.Forms.TextBox()
        Me._lbl_3 = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me._lbl_4 = New System.Windows.Forms.Label()
        Me._Option1_0 = New System.Windows.Forms.RadioButton()
        Me._Option1_1 = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        '_lbl_0
        '
        Me._lbl_0.Location = New System.Drawing.Point(12, 15)
        Me._lbl_0.Name = "_lbl_0"
        Me._lbl_0.Size = New System.Drawing.Size(170, 18)
        Me._lbl_0.TabIndex = 0
        Me._lbl_0.Text = "Programnumber (1 - 255):"
        '
        'txtNr
        '
        Me.txtNr.Location = New System.Drawing.Point(190, 12)
        Me.txtNr.Name = "txtNr"
        Me.txtNr.Size = New System.Drawing.Size(60, 20)
        Me.txtNr.TabIndex = 1
        Me.txtNr.MaxLength = 3
        '
        '_lbl_1
        '
        Me._lbl_1.Location = New System.Drawing.Point(12, 42)
        Me._lbl_1.Name = "_lbl_1"
        Me._lbl_1.Size = New System.Drawing.Size(170, 18)
        Me._lbl_1.TabIndex = 2
        Me._lbl_1.Text = "Clock type:"
        '
        'cmbClock
        '
        Me.cmbClock.Location = New System.Drawing.Point(190, 39)
        Me.cmbClock.Name = "cmbClock"
        Me.cmbClock.Size = New System.Drawing.Size(100, 21)
        Me.cmbClock.TabIndex = 3
        Me.cmbClock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        '_lbl_2
        '
        Me._lbl_2.Location = New System.Drawing.Point(12, 69)
        Me._lbl_2.Name = "_lbl_2"
        Me._lbl_2.Size = New System.Drawing.Size(170, 18)
        Me._lbl_2.TabIndex = 4
        Me._lbl_2.Text = "Priority (1-9):"
        '
        'txtPriority
        '
        Me.txtPriority.Location = New System.Drawing.Point(190, 66)
        Me.txtPriority.Name = "txtPriority"
        Me.txtPriority.Size = New System.Drawing.Size(60, 20)
        Me.txtPriority.TabIndex = 5
        Me.txtPriority.MaxLength = 1
        '
        '_lbl_3
        '
        Me._lbl_3.Location = New System.Drawing.Point(12, 96)
        Me._lbl_3.Name = "_lbl_3"
        Me._lbl_3.Size = New System.Drawing.Size(170, 18)
        Me._lbl_3.TabIndex = 6
        Me._lbl_3.Text = "Description:"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(190, 93)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(195, 20)
        Me.txtDescription.TabIndex = 7
        '
        '_lbl_4
        '
        Me._lbl_4.Location = New System.Drawing.Point(12, 123)
        Me._lbl_4.Name = "_lbl_4"
        Me._lbl_4.Size = New System.Drawing.Size(170, 18)
        Me._lbl_4.TabIndex = 8
        Me._lbl_4.Text = "Protection:"
        '
        '_Option1_0
        '
        Me._Option1_0.Location = New System.Drawing.Point(190, 121)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.Size = New System.Drawing.Size(95, 20)
        Me._Option1_0.TabIndex = 9
        Me._Option1_0.Text = "Unprotected"
        '
        '_Option1_1
        '
        Me._Option1_1.Location = New System.Drawing.Point(290, 121)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.Size = New System.Drawing.Size(95, 20)
        Me._Option1_1.TabIndex = 10
        Me._Option1_1.Text = "Protected"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(110, 156)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 26)
        Me.cmdOK.TabIndex = 11
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(210, 156)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 26)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "Cancel"
        '
        'frmProgProps
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 196)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me._Option1_1)
        Me.Controls.Add(Me._Option1_0)
        Me.Controls.Add(Me._lbl_4)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me._lbl_3)
        Me.Controls.Add(Me.txtPriority)
        Me.Controls.Add(Me._lbl_2)
        Me.Controls.Add(Me.cmbClock)
        Me.Controls.Add(Me._lbl_1)
        Me.Controls.Add(Me.txtNr)
        Me.Controls.Add(Me._lbl_0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.Name = "frmProgProps"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Program properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents _lbl_0 As System.Windows.Forms.Label
    Friend WithEvents txtNr As System.Windows.Forms.TextBox
    Friend WithEvents _lbl_1 As System.Windows.Forms.Label
    Friend WithEvents cmbClock As System.Windows.Forms.ComboBox
    Friend WithEvents _lbl_2 As System.Windows.Forms.Label
    Friend WithEvents txtPriority As System.Windows.Forms.TextBox
    Friend WithEvents _lbl_3 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents _lbl_4 As System.Windows.Forms.Label
    Friend WithEvents _Option1_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _Option1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
