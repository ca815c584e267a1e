' Declares part of the main window form. It holds the tooltip and file dialogs, the menu items and
' user-file context menu whose events the form can handle, and private state shared by the form's
' own code. The designer attribute marks this part as maintained by the Windows Form Designer.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are public fields, so code outside the form can reach the tooltip and the two separate
    ''' pairs of open and save dialogs directly.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public cdlg2Open As System.Windows.Forms.OpenFileDialog
    Public cdlg2Save As System.Windows.Forms.SaveFileDialog
    Public cdlgOpen As System.Windows.Forms.OpenFileDialog
    Public cdlgSave As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' WithEvents lets Handles clauses in this partial class bind to the events of these menu items
    ''' and dialogs.
    ''' </summary>
    Friend WithEvents pyDeleteScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowPythonErrorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewPythonScriptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsUserFiles As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UploadFileToXC05ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadFileFromXC05ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteFileInXC05ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateDirectoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddExistingFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

	''' <summary>
	''' Dim at class level makes these fields Private, so only frmMain, including its other partial
	''' parts, can read or change them.
	''' </summary>
	Private oSplitH As cSplitterH
	Dim UnitNode As TreeNode
	Dim DisableTimer As Boolean
	Dim mRightButton As Integer 'right button in tree
	Dim mDownProg As Integer 'down event in lv
	Dim IsEdit As Boolean
	Dim LogForm As frmLogTab
End Class
