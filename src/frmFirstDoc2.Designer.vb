<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFirstDoc2
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScale = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbort = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDrawing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveToPage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKeepOnSame = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLogUpdateTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearAllLogs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.wLogging = New System.Windows.Forms.ToolStripMenuItem()
        Me.wfind = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tbNewBlock = New System.Windows.Forms.ToolStripButton()
        Me.tbNewModule = New System.Windows.Forms.ToolStripButton()
        Me.tbNormal = New System.Windows.Forms.ToolStripButton()
        Me.tbLine = New System.Windows.Forms.ToolStripButton()
        Me.tbText = New System.Windows.Forms.ToolStripButton()
        Me.tb_button_11 = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Logging = New System.Windows.Forms.TabPage()
        Me.lv = New System.Windows.Forms.ListView()
        Me._lv_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
        Me.Find = New System.Windows.Forms.TabPage()
        Me.lvFind = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.pctFD = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.Logging.SuspendLayout()
        Me.Find.SuspendLayout()
        CType(Me.pctFD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuDrawing, Me.mnuLog, Me.WindowsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(900, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveProgram, Me.mnuScale, Me.mnuFind, Me.mnuFindNext, Me.mnuAbort})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        Me.mnuSaveProgram.Name = "mnuSaveProgram"
        Me.mnuSaveProgram.Text = "&Save program changes"
        Me.mnuScale.Name = "mnuScale"
        Me.mnuScale.Text = "S&cale"
        Me.mnuFind.Name = "mnuFind"
        Me.mnuFind.Text = "&Find.."
        Me.mnuFindNext.Name = "mnuFindNext"
        Me.mnuFindNext.Text = "Find &next"
        Me.mnuAbort.Name = "mnuAbort"
        Me.mnuAbort.Text = "&Close"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopy, Me.mnuDelete})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Text = "&Edit"
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Text = "&Copy"
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Text = "&Delete"
        '
        'mnuDrawing
        '
        Me.mnuDrawing.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMoveToPage, Me.mnuKeepOnSame})
        Me.mnuDrawing.Name = "mnuDrawing"
        Me.mnuDrawing.Text = "&Drawing"
        Me.mnuMoveToPage.Name = "mnuMoveToPage"
        Me.mnuMoveToPage.Text = "&Move to page"
        Me.mnuKeepOnSame.Name = "mnuKeepOnSame"
        Me.mnuKeepOnSame.Text = "&Keep on same page"
        '
        'mnuLog
        '
        Me.mnuLog.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLogUpdateTime, Me.mnuClearAllLogs, Me.mnuShowLog})
        Me.mnuLog.Name = "mnuLog"
        Me.mnuLog.Text = "&Logging"
        Me.mnuLogUpdateTime.Name = "mnuLogUpdateTime"
        Me.mnuLogUpdateTime.Text = "&Update time"
        Me.mnuClearAllLogs.Name = "mnuClearAllLogs"
        Me.mnuClearAllLogs.Text = "&Clear all logs"
        Me.mnuShowLog.Name = "mnuShowLog"
        Me.mnuShowLog.Text = "&Show log window"
        '
        'WindowsToolStripMenuItem
        '
        Me.WindowsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.wLogging, Me.wfind})
        Me.WindowsToolStripMenuItem.Name = "WindowsToolStripMenuItem"
        Me.WindowsToolStripMenuItem.Text = "&Windows"
        Me.wLogging.Name = "wLogging"
        Me.wLogging.Text = "&Logging"
        Me.wfind.Name = "wfind"
        Me.wfind.Text = "&Search results"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbNewBlock, Me.tbNewModule, Me.tbNormal, Me.tbLine, Me.tbText, Me.tb_button_11})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(900, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.tbNewBlock.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbNewBlock.Name = "tbNewBlock"
        Me.tbNewBlock.Text = "New block"
        Me.tbNewModule.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbNewModule.Name = "tbNewModule"
        Me.tbNewModule.Text = "New module"
        Me.tbNormal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbNormal.Name = "tbNormal"
        Me.tbNormal.Text = "Select"
        Me.tbLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbLine.Name = "tbLine"
        Me.tbLine.Text = "Connect"
        Me.tbText.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbText.Name = "tbText"
        Me.tbText.Text = "Values"
        Me.tb_button_11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_button_11.Name = "tb_button_11"
        Me.tb_button_11.Text = "Save"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Logging)
        Me.TabControl1.Controls.Add(Me.Find)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TabControl1.Location = New System.Drawing.Point(0, 450)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(900, 150)
        Me.TabControl1.TabIndex = 2
        '
        'Logging
        '
        Me.Logging.Controls.Add(Me.lv)
        Me.Logging.Name = "Logging"
        Me.Logging.Text = "Logging"
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lv_ColumnHeader_1})
        Me.lv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv.Name = "lv"
        Me.lv.UseCompatibleStateImageBehavior = False
        Me.lv.View = System.Windows.Forms.View.Details
        Me._lv_ColumnHeader_1.Text = "Time"
        Me._lv_ColumnHeader_1.Width = 170
        '
        'Find
        '
        Me.Find.Controls.Add(Me.lvFind)
        Me.Find.Name = "Find"
        Me.Find.Text = "Find"
        Me.lvFind.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvFind.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvFind.FullRowSelect = True
        Me.lvFind.HideSelection = False
        Me.lvFind.Name = "lvFind"
        Me.lvFind.UseCompatibleStateImageBehavior = False
        Me.lvFind.View = System.Windows.Forms.View.Details
        Me.ColumnHeader1.Text = "Object"
        Me.ColumnHeader1.Width = 120
        Me.ColumnHeader2.Text = "Text"
        Me.ColumnHeader2.Width = 400
        '
        'pctFD
        '
        Me.pctFD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pctFD.Name = "pctFD"
        Me.pctFD.TabIndex = 3
        Me.pctFD.TabStop = False
        '
        'frmFirstDoc2
        '
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.Add(Me.pctFD)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmFirstDoc2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Program"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.Logging.ResumeLayout(False)
        Me.Find.ResumeLayout(False)
        CType(Me.pctFD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScale As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFindNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDrawing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveToPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKeepOnSame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLogUpdateTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClearAllLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents wLogging As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents wfind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tbNewBlock As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewModule As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNormal As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbLine As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbText As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_button_11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Logging As System.Windows.Forms.TabPage
    Friend WithEvents lv As System.Windows.Forms.ListView
    Friend WithEvents _lv_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Find As System.Windows.Forms.TabPage
    Friend WithEvents lvFind As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pctFD As System.Windows.Forms.PictureBox
End Class
