<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModelicaChVar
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
        Me.components = New System.ComponentModel.Container()
        Me.lv = New System.Windows.Forms.ListView()
        Me.cMenuVar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cMenuInput = New System.Windows.Forms.ToolStripMenuItem()
        Me.cMenuOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmenuOther = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cMenuVar.SuspendLayout()
        Me.SuspendLayout()
        '
        'lv
        '
        Me.lv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lv.ContextMenuStrip = Me.cMenuVar
        Me.lv.FullRowSelect = True
        Me.lv.HideSelection = False
        Me.lv.Location = New System.Drawing.Point(12, 12)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(456, 300)
        Me.lv.TabIndex = 0
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'cMenuVar
        '
        Me.cMenuVar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cMenuInput, Me.cMenuOutput, Me.cmenuOther})
        Me.cMenuVar.Name = "cMenuVar"
        Me.cMenuVar.Size = New System.Drawing.Size(190, 70)
        '
        'cMenuInput
        '
        Me.cMenuInput.Name = "cMenuInput"
        Me.cMenuInput.Size = New System.Drawing.Size(189, 22)
        Me.cMenuInput.Text = "Input"
        '
        'cMenuOutput
        '
        Me.cMenuOutput.Name = "cMenuOutput"
        Me.cMenuOutput.Size = New System.Drawing.Size(189, 22)
        Me.cMenuOutput.Text = "Output"
        '
        'cmenuOther
        '
        Me.cmenuOther.Name = "cmenuOther"
        Me.cmenuOther.Size = New System.Drawing.Size(189, 22)
        Me.cmenuOther.Text = "Other (not included)"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(298, 322)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 26)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(388, 322)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 26)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'frmModelicaChVar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 360)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lv)
        Me.Name = "frmModelicaChVar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Model variables"
        Me.cMenuVar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lv As System.Windows.Forms.ListView
    Friend WithEvents cMenuVar As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cMenuInput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cMenuOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmenuOther As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
