Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuNewProj = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuOpenProj = New System.Windows.Forms.ToolStripMenuItem
		Me.spas = New System.Windows.Forms.ToolStripSeparator
		Me.mnuSaveProj = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem
		Me.gadgsdg = New System.Windows.Forms.ToolStripSeparator
		Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuImportDefs = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuExportDefintions = New System.Windows.Forms.ToolStripMenuItem
		Me.asdghaeergad = New System.Windows.Forms.ToolStripSeparator
		Me.mnuUpdate = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuConfigIP = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuSearchC = New System.Windows.Forms.ToolStripMenuItem
		Me.sepa = New System.Windows.Forms.ToolStripSeparator
		Me.mnuFirstDoc = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDownload = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuInclude = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuIncludePaging = New System.Windows.Forms.ToolStripMenuItem
		Me.mqwer = New System.Windows.Forms.ToolStripSeparator
		Me.mnuExportFdo = New System.Windows.Forms.ToolStripMenuItem
		Me.sepadad = New System.Windows.Forms.ToolStripSeparator
		Me.mnuClear = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDownloadtounit = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuUpload = New System.Windows.Forms.ToolStripMenuItem
		Me.agasdgasdgsdg = New System.Windows.Forms.ToolStripSeparator
		Me.mnub1 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnub2 = New System.Windows.Forms.ToolStripMenuItem
		Me.asdfasdf = New System.Windows.Forms.ToolStripSeparator
		Me.mnuIncludeFromOther = New System.Windows.Forms.ToolStripMenuItem
		Me.asdgasdgasdgsdag = New System.Windows.Forms.ToolStripSeparator
		Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
		Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDumpB = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuLoadBArea = New System.Windows.Forms.ToolStripMenuItem
		Me.UpdateFirmwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.UpdateFirmwareToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
		Me.MCResetCommandsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ForceRestartOfXC05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ForceRestartAndClearFilesystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
		Me.UpdateFirmwareToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
		Me.ShowCANStatisticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.sepop = New System.Windows.Forms.ToolStripSeparator
		Me._lp_0 = New System.Windows.Forms.ToolStripMenuItem
		Me.asdgasfwQERQEGTWQE = New System.Windows.Forms.ToolStripSeparator
		Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuProps = New System.Windows.Forms.ToolStripMenuItem
		Me.mnusepcopy = New System.Windows.Forms.ToolStripSeparator
		Me.mnuCopyPr = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuPSepStart = New System.Windows.Forms.ToolStripSeparator
		Me.mnuPrun = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuPStop = New System.Windows.Forms.ToolStripMenuItem
		Me.mnupSepload = New System.Windows.Forms.ToolStripSeparator
		Me.mnuPLoad = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuPUnload = New System.Windows.Forms.ToolStripMenuItem
		Me.mnubsep9 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuPDOWN = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuTest = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuTest1 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDecodeBarea = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuConnect = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuConnecttoUnit = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDissconnectFromUnit = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuLogWindow = New System.Windows.Forms.ToolStripMenuItem
		Me.CANStatisticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
		Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.TesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.tmrGetPac = New System.Windows.Forms.Timer(Me.components)
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.cdlg2Open = New System.Windows.Forms.OpenFileDialog
		Me.cdlg2Save = New System.Windows.Forms.SaveFileDialog
		Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
		Me.tmrLoadProg = New System.Windows.Forms.Timer(Me.components)
		Me.tmr = New System.Windows.Forms.Timer(Me.components)
		Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.cdlgOpen = New System.Windows.Forms.OpenFileDialog
		Me.cdlgSave = New System.Windows.Forms.SaveFileDialog
		Me.lv = New System.Windows.Forms.ListView
		Me.cmenuEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.cmenuEditNew = New System.Windows.Forms.ToolStripMenuItem
		Me.cmenueditEdit = New System.Windows.Forms.ToolStripMenuItem
		Me.cmenueditdelete = New System.Windows.Forms.ToolStripMenuItem
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.sb = New System.Windows.Forms.StatusStrip
		Me._sb_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me.tv = New System.Windows.Forms.TreeView
		Me.lp = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me.cmenuEditPrograms = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.cmenuPNew = New System.Windows.Forms.ToolStripMenuItem
		Me.cmenupEdit = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
		Me.cmenupcopy = New System.Windows.Forms.ToolStripMenuItem
		Me.cmenuPDelete = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
		Me.cmenuPStart = New System.Windows.Forms.ToolStripMenuItem
		Me.cmenupStop = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
		Me.cmenupload = New System.Windows.Forms.ToolStripMenuItem
		Me.cmenupunload = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
		Me.SystemCommand = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.RestartMicroControllerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ClearFilesystemAndRestartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.cMenuModelica = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.cMenuModelicaAddModel = New System.Windows.Forms.ToolStripMenuItem
		Me.cMenuModelicaEditModel = New System.Windows.Forms.ToolStripMenuItem
		Me.cMenuModelicaDeleteModel = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
		Me.cMenuModelicaVars = New System.Windows.Forms.ToolStripMenuItem
		Me.LogTimer = New System.Windows.Forms.Timer(Me.components)
		Me.cMenuPython = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.NewPythonScriptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.pyAddScript = New System.Windows.Forms.ToolStripMenuItem
		Me.PyEditScript = New System.Windows.Forms.ToolStripMenuItem
		Me.pyDeleteScript = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator
		Me.CreateDirectoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.AddExistingFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator
		Me.ShowPythonErrorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
		Me.cmsUserFiles = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.UploadFileToXC05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.DownloadFileFromXC05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator
		Me.DeleteFileInXC05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.MainMenu1.SuspendLayout()
		Me.cmenuEdit.SuspendLayout()
		Me.sb.SuspendLayout()
		CType(Me.lp, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.cmenuEditPrograms.SuspendLayout()
		Me.SystemCommand.SuspendLayout()
		Me.cMenuModelica.SuspendLayout()
		Me.cMenuPython.SuspendLayout()
		Me.cmsUserFiles.SuspendLayout()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.ImageScalingSize = New System.Drawing.Size(24, 24)
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuTest, Me.mnuConnect, Me.mnuWindow, Me.mnuHelp})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(1310, 24)
		Me.MainMenu1.TabIndex = 4
		'
		'mnuFile
		'
		Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewProj, Me.mnuOpenProj, Me.spas, Me.mnuSaveProj, Me.mnuSaveAs, Me.gadgsdg, Me.mnuImport, Me.asdghaeergad, Me.mnuUpdate, Me.mnuConfigIP, Me.mnuSearchC, Me.sepa, Me.mnuFirstDoc, Me.sepadad, Me.mnuClear, Me.mnuDownloadtounit, Me.mnuUpload, Me.agasdgasdgsdg, Me.mnub1, Me.mnub2, Me.asdfasdf, Me.mnuIncludeFromOther, Me.asdgasdgasdgsdag, Me.mnuSettings, Me.ToolStripSeparator1, Me.ToolStripMenuItem4, Me.mnuDumpB, Me.mnuLoadBArea, Me.UpdateFirmwareToolStripMenuItem, Me.sepop, Me._lp_0, Me.asdgasfwQERQEGTWQE, Me.mnuExit})
		Me.mnuFile.Name = "mnuFile"
		Me.mnuFile.Size = New System.Drawing.Size(37, 20)
		Me.mnuFile.Text = "&File"
		'
		'mnuNewProj
		'
		Me.mnuNewProj.Name = "mnuNewProj"
		Me.mnuNewProj.Size = New System.Drawing.Size(248, 22)
		Me.mnuNewProj.Text = "&New project"
		'
		'mnuOpenProj
		'
		Me.mnuOpenProj.Name = "mnuOpenProj"
		Me.mnuOpenProj.Size = New System.Drawing.Size(248, 22)
		Me.mnuOpenProj.Text = "&Open project"
		'
		'spas
		'
		Me.spas.Name = "spas"
		Me.spas.Size = New System.Drawing.Size(245, 6)
		'
		'mnuSaveProj
		'
		Me.mnuSaveProj.Name = "mnuSaveProj"
		Me.mnuSaveProj.Size = New System.Drawing.Size(248, 22)
		Me.mnuSaveProj.Text = "&Save project"
		'
		'mnuSaveAs
		'
		Me.mnuSaveAs.Name = "mnuSaveAs"
		Me.mnuSaveAs.Size = New System.Drawing.Size(248, 22)
		Me.mnuSaveAs.Text = "&Save project as"
		'
		'gadgsdg
		'
		Me.gadgsdg.Name = "gadgsdg"
		Me.gadgsdg.Size = New System.Drawing.Size(245, 6)
		'
		'mnuImport
		'
		Me.mnuImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImportDefs, Me.mnuExportDefintions})
		Me.mnuImport.Name = "mnuImport"
		Me.mnuImport.Size = New System.Drawing.Size(248, 22)
		Me.mnuImport.Text = "&Database defintions"
		'
		'mnuImportDefs
		'
		Me.mnuImportDefs.Name = "mnuImportDefs"
		Me.mnuImportDefs.Size = New System.Drawing.Size(110, 22)
		Me.mnuImportDefs.Text = "&Import"
		'
		'mnuExportDefintions
		'
		Me.mnuExportDefintions.Name = "mnuExportDefintions"
		Me.mnuExportDefintions.Size = New System.Drawing.Size(110, 22)
		Me.mnuExportDefintions.Text = "&Export"
		'
		'asdghaeergad
		'
		Me.asdghaeergad.Name = "asdghaeergad"
		Me.asdghaeergad.Size = New System.Drawing.Size(245, 6)
		'
		'mnuUpdate
		'
		Me.mnuUpdate.Name = "mnuUpdate"
		Me.mnuUpdate.Size = New System.Drawing.Size(248, 22)
		Me.mnuUpdate.Text = "&Update from controller"
		Me.mnuUpdate.Visible = False
		'
		'mnuConfigIP
		'
		Me.mnuConfigIP.Name = "mnuConfigIP"
		Me.mnuConfigIP.Size = New System.Drawing.Size(248, 22)
		Me.mnuConfigIP.Text = "&Configure IP-Address"
		'
		'mnuSearchC
		'
		Me.mnuSearchC.Name = "mnuSearchC"
		Me.mnuSearchC.Size = New System.Drawing.Size(248, 22)
		Me.mnuSearchC.Text = "&Search for controllers"
		'
		'sepa
		'
		Me.sepa.Name = "sepa"
		Me.sepa.Size = New System.Drawing.Size(245, 6)
		'
		'mnuFirstDoc
		'
		Me.mnuFirstDoc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDownload, Me.mnuInclude, Me.mnuIncludePaging, Me.mqwer, Me.mnuExportFdo})
		Me.mnuFirstDoc.Name = "mnuFirstDoc"
		Me.mnuFirstDoc.Size = New System.Drawing.Size(248, 22)
		Me.mnuFirstDoc.Text = "&Firstdoc"
		'
		'mnuDownload
		'
		Me.mnuDownload.Name = "mnuDownload"
		Me.mnuDownload.Size = New System.Drawing.Size(287, 22)
		Me.mnuDownload.Text = "&Download from firstdoc file"
		Me.mnuDownload.Visible = False
		'
		'mnuInclude
		'
		Me.mnuInclude.Name = "mnuInclude"
		Me.mnuInclude.Size = New System.Drawing.Size(287, 22)
		Me.mnuInclude.Text = "&Include texts from firstdoc file"
		'
		'mnuIncludePaging
		'
		Me.mnuIncludePaging.Name = "mnuIncludePaging"
		Me.mnuIncludePaging.Size = New System.Drawing.Size(287, 22)
		Me.mnuIncludePaging.Text = "&Include text and paging from firstdocfile"
		'
		'mqwer
		'
		Me.mqwer.Name = "mqwer"
		Me.mqwer.Size = New System.Drawing.Size(284, 6)
		'
		'mnuExportFdo
		'
		Me.mnuExportFdo.Name = "mnuExportFdo"
		Me.mnuExportFdo.Size = New System.Drawing.Size(287, 22)
		Me.mnuExportFdo.Text = "&Export backup to fdo file"
		'
		'sepadad
		'
		Me.sepadad.Name = "sepadad"
		Me.sepadad.Size = New System.Drawing.Size(245, 6)
		'
		'mnuClear
		'
		Me.mnuClear.Name = "mnuClear"
		Me.mnuClear.Size = New System.Drawing.Size(248, 22)
		Me.mnuClear.Text = "&Clear unit"
		'
		'mnuDownloadtounit
		'
		Me.mnuDownloadtounit.Name = "mnuDownloadtounit"
		Me.mnuDownloadtounit.Size = New System.Drawing.Size(248, 22)
		Me.mnuDownloadtounit.Text = "&Download application to unit"
		'
		'mnuUpload
		'
		Me.mnuUpload.Name = "mnuUpload"
		Me.mnuUpload.Size = New System.Drawing.Size(248, 22)
		Me.mnuUpload.Text = "&Upload application from unit"
		'
		'agasdgasdgsdg
		'
		Me.agasdgasdgsdg.Name = "agasdgasdgsdg"
		Me.agasdgasdgsdg.Size = New System.Drawing.Size(245, 6)
		'
		'mnub1
		'
		Me.mnub1.Name = "mnub1"
		Me.mnub1.Size = New System.Drawing.Size(248, 22)
		Me.mnub1.Text = "Backup unit to flash"
		'
		'mnub2
		'
		Me.mnub2.Name = "mnub2"
		Me.mnub2.Size = New System.Drawing.Size(248, 22)
		Me.mnub2.Text = "Restore unit from flash"
		'
		'asdfasdf
		'
		Me.asdfasdf.Name = "asdfasdf"
		Me.asdfasdf.Size = New System.Drawing.Size(245, 6)
		'
		'mnuIncludeFromOther
		'
		Me.mnuIncludeFromOther.Name = "mnuIncludeFromOther"
		Me.mnuIncludeFromOther.Size = New System.Drawing.Size(248, 22)
		Me.mnuIncludeFromOther.Text = "&Include program from other app."
		'
		'asdgasdgasdgsdag
		'
		Me.asdgasdgasdgsdag.Name = "asdgasdgasdgsdag"
		Me.asdgasdgasdgsdag.Size = New System.Drawing.Size(245, 6)
		'
		'mnuSettings
		'
		Me.mnuSettings.Name = "mnuSettings"
		Me.mnuSettings.Size = New System.Drawing.Size(248, 22)
		Me.mnuSettings.Text = "&Settings"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(245, 6)
		'
		'ToolStripMenuItem4
		'
		Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
		Me.ToolStripMenuItem4.Size = New System.Drawing.Size(248, 22)
		Me.ToolStripMenuItem4.Text = "Save B area in controller"
		Me.ToolStripMenuItem4.Visible = False
		'
		'mnuDumpB
		'
		Me.mnuDumpB.Enabled = False
		Me.mnuDumpB.Name = "mnuDumpB"
		Me.mnuDumpB.Size = New System.Drawing.Size(248, 22)
		Me.mnuDumpB.Text = "&Dump B area"
		Me.mnuDumpB.Visible = False
		'
		'mnuLoadBArea
		'
		Me.mnuLoadBArea.Enabled = False
		Me.mnuLoadBArea.Name = "mnuLoadBArea"
		Me.mnuLoadBArea.Size = New System.Drawing.Size(248, 22)
		Me.mnuLoadBArea.Text = "&Load B area"
		Me.mnuLoadBArea.Visible = False
		'
		'UpdateFirmwareToolStripMenuItem
		'
		Me.UpdateFirmwareToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdateFirmwareToolStripMenuItem1, Me.ToolStripMenuItem6, Me.MCResetCommandsToolStripMenuItem})
		Me.UpdateFirmwareToolStripMenuItem.Name = "UpdateFirmwareToolStripMenuItem"
		Me.UpdateFirmwareToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
		Me.UpdateFirmwareToolStripMenuItem.Text = "&Special"
		'
		'UpdateFirmwareToolStripMenuItem1
		'
		Me.UpdateFirmwareToolStripMenuItem1.Name = "UpdateFirmwareToolStripMenuItem1"
		Me.UpdateFirmwareToolStripMenuItem1.Size = New System.Drawing.Size(204, 22)
		Me.UpdateFirmwareToolStripMenuItem1.Text = "Update firmware"
		Me.UpdateFirmwareToolStripMenuItem1.Visible = False
		'
		'ToolStripMenuItem6
		'
		Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
		Me.ToolStripMenuItem6.Size = New System.Drawing.Size(201, 6)
		Me.ToolStripMenuItem6.Visible = False
		'
		'MCResetCommandsToolStripMenuItem
		'
		Me.MCResetCommandsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ForceRestartOfXC05ToolStripMenuItem, Me.ForceRestartAndClearFilesystemToolStripMenuItem, Me.ToolStripMenuItem8, Me.UpdateFirmwareToolStripMenuItem2, Me.ToolStripMenuItem7, Me.ShowCANStatisticsToolStripMenuItem})
		Me.MCResetCommandsToolStripMenuItem.Name = "MCResetCommandsToolStripMenuItem"
		Me.MCResetCommandsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
		Me.MCResetCommandsToolStripMenuItem.Text = "XC05 system commands"
		'
		'ForceRestartOfXC05ToolStripMenuItem
		'
		Me.ForceRestartOfXC05ToolStripMenuItem.Name = "ForceRestartOfXC05ToolStripMenuItem"
		Me.ForceRestartOfXC05ToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
		Me.ForceRestartOfXC05ToolStripMenuItem.Text = "Force restart"
		'
		'ForceRestartAndClearFilesystemToolStripMenuItem
		'
		Me.ForceRestartAndClearFilesystemToolStripMenuItem.Name = "ForceRestartAndClearFilesystemToolStripMenuItem"
		Me.ForceRestartAndClearFilesystemToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
		Me.ForceRestartAndClearFilesystemToolStripMenuItem.Text = "Force restart and clear filesystem"
		'
		'ToolStripMenuItem8
		'
		Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
		Me.ToolStripMenuItem8.Size = New System.Drawing.Size(243, 6)
		'
		'UpdateFirmwareToolStripMenuItem2
		'
		Me.UpdateFirmwareToolStripMenuItem2.Name = "UpdateFirmwareToolStripMenuItem2"
		Me.UpdateFirmwareToolStripMenuItem2.Size = New System.Drawing.Size(246, 22)
		Me.UpdateFirmwareToolStripMenuItem2.Text = "Update firmware"
		'
		'ToolStripMenuItem7
		'
		Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
		Me.ToolStripMenuItem7.Size = New System.Drawing.Size(243, 6)
		'
		'ShowCANStatisticsToolStripMenuItem
		'
		Me.ShowCANStatisticsToolStripMenuItem.Name = "ShowCANStatisticsToolStripMenuItem"
		Me.ShowCANStatisticsToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
		Me.ShowCANStatisticsToolStripMenuItem.Text = "Show CAN statistics"
		'
		'sepop
		'
		Me.sepop.Name = "sepop"
		Me.sepop.Size = New System.Drawing.Size(245, 6)
		'
		'_lp_0
		'
		Me.lp.SetIndex(Me._lp_0, CType(0, Short))
		Me._lp_0.Name = "_lp_0"
		Me._lp_0.Size = New System.Drawing.Size(248, 22)
		'
		'asdgasfwQERQEGTWQE
		'
		Me.asdgasfwQERQEGTWQE.Name = "asdgasfwQERQEGTWQE"
		Me.asdgasfwQERQEGTWQE.Size = New System.Drawing.Size(245, 6)
		'
		'mnuExit
		'
		Me.mnuExit.Name = "mnuExit"
		Me.mnuExit.Size = New System.Drawing.Size(248, 22)
		Me.mnuExit.Text = "&Exit"
		'
		'mnuEdit
		'
		Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuProps, Me.mnusepcopy, Me.mnuCopyPr, Me.mnuDelete, Me.mnuPSepStart, Me.mnuPrun, Me.mnuPStop, Me.mnupSepload, Me.mnuPLoad, Me.mnuPUnload, Me.mnubsep9, Me.mnuPDOWN})
		Me.mnuEdit.Name = "mnuEdit"
		Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
		Me.mnuEdit.Text = "&Edit"
		'
		'mnuNew
		'
		Me.mnuNew.Name = "mnuNew"
		Me.mnuNew.Size = New System.Drawing.Size(245, 22)
		Me.mnuNew.Text = "&New"
		'
		'mnuProps
		'
		Me.mnuProps.Name = "mnuProps"
		Me.mnuProps.Size = New System.Drawing.Size(245, 22)
		Me.mnuProps.Text = "&Edit"
		'
		'mnusepcopy
		'
		Me.mnusepcopy.Name = "mnusepcopy"
		Me.mnusepcopy.Size = New System.Drawing.Size(242, 6)
		'
		'mnuCopyPr
		'
		Me.mnuCopyPr.Name = "mnuCopyPr"
		Me.mnuCopyPr.Size = New System.Drawing.Size(245, 22)
		Me.mnuCopyPr.Text = "Copy"
		'
		'mnuDelete
		'
		Me.mnuDelete.Name = "mnuDelete"
		Me.mnuDelete.Size = New System.Drawing.Size(245, 22)
		Me.mnuDelete.Text = "&Delete"
		'
		'mnuPSepStart
		'
		Me.mnuPSepStart.Name = "mnuPSepStart"
		Me.mnuPSepStart.Size = New System.Drawing.Size(242, 6)
		'
		'mnuPrun
		'
		Me.mnuPrun.Name = "mnuPrun"
		Me.mnuPrun.Size = New System.Drawing.Size(245, 22)
		Me.mnuPrun.Text = "Start program"
		'
		'mnuPStop
		'
		Me.mnuPStop.Name = "mnuPStop"
		Me.mnuPStop.Size = New System.Drawing.Size(245, 22)
		Me.mnuPStop.Text = "Stop program"
		'
		'mnupSepload
		'
		Me.mnupSepload.Name = "mnupSepload"
		Me.mnupSepload.Size = New System.Drawing.Size(242, 6)
		'
		'mnuPLoad
		'
		Me.mnuPLoad.Name = "mnuPLoad"
		Me.mnuPLoad.Size = New System.Drawing.Size(245, 22)
		Me.mnuPLoad.Text = "Load program"
		'
		'mnuPUnload
		'
		Me.mnuPUnload.Name = "mnuPUnload"
		Me.mnuPUnload.Size = New System.Drawing.Size(245, 22)
		Me.mnuPUnload.Text = "Unload program"
		'
		'mnubsep9
		'
		Me.mnubsep9.Name = "mnubsep9"
		Me.mnubsep9.Size = New System.Drawing.Size(242, 6)
		'
		'mnuPDOWN
		'
		Me.mnuPDOWN.Name = "mnuPDOWN"
		Me.mnuPDOWN.Size = New System.Drawing.Size(245, 22)
		Me.mnuPDOWN.Text = "Download program to controller"
		'
		'mnuTest
		'
		Me.mnuTest.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTest1, Me.mnuDecodeBarea})
		Me.mnuTest.Name = "mnuTest"
		Me.mnuTest.Size = New System.Drawing.Size(39, 20)
		Me.mnuTest.Text = "&Test"
		Me.mnuTest.Visible = False
		'
		'mnuTest1
		'
		Me.mnuTest1.Name = "mnuTest1"
		Me.mnuTest1.Size = New System.Drawing.Size(153, 22)
		Me.mnuTest1.Text = "Test1"
		'
		'mnuDecodeBarea
		'
		Me.mnuDecodeBarea.Name = "mnuDecodeBarea"
		Me.mnuDecodeBarea.Size = New System.Drawing.Size(153, 22)
		Me.mnuDecodeBarea.Text = "Decode B-Area"
		'
		'mnuConnect
		'
		Me.mnuConnect.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConnecttoUnit, Me.mnuDissconnectFromUnit})
		Me.mnuConnect.Name = "mnuConnect"
		Me.mnuConnect.Size = New System.Drawing.Size(64, 20)
		Me.mnuConnect.Text = "&Connect"
		'
		'mnuConnecttoUnit
		'
		Me.mnuConnecttoUnit.Name = "mnuConnecttoUnit"
		Me.mnuConnecttoUnit.Size = New System.Drawing.Size(184, 22)
		Me.mnuConnecttoUnit.Text = "&Connect to unit"
		'
		'mnuDissconnectFromUnit
		'
		Me.mnuDissconnectFromUnit.Enabled = False
		Me.mnuDissconnectFromUnit.Name = "mnuDissconnectFromUnit"
		Me.mnuDissconnectFromUnit.Size = New System.Drawing.Size(184, 22)
		Me.mnuDissconnectFromUnit.Text = "&Dissconect from unit"
		'
		'mnuWindow
		'
		Me.mnuWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLogWindow, Me.CANStatisticsToolStripMenuItem})
		Me.mnuWindow.Name = "mnuWindow"
		Me.mnuWindow.Size = New System.Drawing.Size(63, 20)
		Me.mnuWindow.Text = "&Window"
		Me.mnuWindow.Visible = False
		'
		'mnuLogWindow
		'
		Me.mnuLogWindow.Enabled = False
		Me.mnuLogWindow.Name = "mnuLogWindow"
		Me.mnuLogWindow.Size = New System.Drawing.Size(148, 22)
		Me.mnuLogWindow.Text = "&Log window"
		'
		'CANStatisticsToolStripMenuItem
		'
		Me.CANStatisticsToolStripMenuItem.Name = "CANStatisticsToolStripMenuItem"
		Me.CANStatisticsToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
		Me.CANStatisticsToolStripMenuItem.Text = "CAN Statistics"
		'
		'mnuHelp
		'
		Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout, Me.TestToolStripMenuItem, Me.TesToolStripMenuItem})
		Me.mnuHelp.Name = "mnuHelp"
		Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
		Me.mnuHelp.Text = "&Help"
		'
		'mnuAbout
		'
		Me.mnuAbout.Name = "mnuAbout"
		Me.mnuAbout.Size = New System.Drawing.Size(180, 22)
		Me.mnuAbout.Text = "&About FirstGraph"
		'
		'TestToolStripMenuItem
		'
		Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
		Me.TestToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
		Me.TestToolStripMenuItem.Text = "Test"
		Me.TestToolStripMenuItem.Visible = False
		'
		'TesToolStripMenuItem
		'
		Me.TesToolStripMenuItem.Name = "TesToolStripMenuItem"
		Me.TesToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
		Me.TesToolStripMenuItem.Text = "tes"
		Me.TesToolStripMenuItem.Visible = False
		'
		'tmrGetPac
		'
		Me.tmrGetPac.Enabled = True
		Me.tmrGetPac.Interval = 500
		'
		'Text1
		'
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(612, 332)
		Me.Text1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.Text1.MaxLength = 0
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(252, 26)
		Me.Text1.TabIndex = 3
		Me.Text1.Text = "Text1"
		Me.Text1.Visible = False
		'
		'Timer3
		'
		Me.Timer3.Enabled = True
		Me.Timer3.Interval = 1000
		'
		'tmrLoadProg
		'
		Me.tmrLoadProg.Interval = 10
		'
		'tmr
		'
		Me.tmr.Enabled = True
		Me.tmr.Interval = 10
		'
		'Timer2
		'
		Me.Timer2.Enabled = True
		Me.Timer2.Interval = 10
		'
		'Timer1
		'
		Me.Timer1.Enabled = True
		'
		'lv
		'
		Me.lv.BackColor = System.Drawing.SystemColors.Window
		Me.lv.ContextMenuStrip = Me.cmenuEdit
		Me.lv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lv.FullRowSelect = True
		Me.lv.HideSelection = False
		Me.lv.LargeImageList = Me.ImageList1
		Me.lv.Location = New System.Drawing.Point(417, 40)
		Me.lv.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.lv.Name = "lv"
		Me.lv.Size = New System.Drawing.Size(890, 812)
		Me.lv.SmallImageList = Me.ImageList1
		Me.lv.TabIndex = 2
		Me.lv.UseCompatibleStateImageBehavior = False
		'
		'cmenuEdit
		'
		Me.cmenuEdit.ImageScalingSize = New System.Drawing.Size(24, 24)
		Me.cmenuEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmenuEditNew, Me.cmenueditEdit, Me.cmenueditdelete})
		Me.cmenuEdit.Name = "cmenuEdit"
		Me.cmenuEdit.Size = New System.Drawing.Size(108, 70)
		'
		'cmenuEditNew
		'
		Me.cmenuEditNew.Name = "cmenuEditNew"
		Me.cmenuEditNew.Size = New System.Drawing.Size(107, 22)
		Me.cmenuEditNew.Text = "New"
		'
		'cmenueditEdit
		'
		Me.cmenueditEdit.Name = "cmenueditEdit"
		Me.cmenueditEdit.Size = New System.Drawing.Size(107, 22)
		Me.cmenueditEdit.Text = "Edit"
		'
		'cmenueditdelete
		'
		Me.cmenueditdelete.Name = "cmenueditdelete"
		Me.cmenueditdelete.Size = New System.Drawing.Size(107, 22)
		Me.cmenueditdelete.Text = "Delete"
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
		Me.ImageList1.Images.SetKeyName(34, "modelvar")
		Me.ImageList1.Images.SetKeyName(35, "python")
		Me.ImageList1.Images.SetKeyName(36, "userfiles2")
		Me.ImageList1.Images.SetKeyName(37, "userfiles")
		Me.ImageList1.Images.SetKeyName(38, "dir")
		'
		'sb
		'
		Me.sb.ImageScalingSize = New System.Drawing.Size(24, 24)
		Me.sb.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._sb_Panel1})
		Me.sb.Location = New System.Drawing.Point(0, 414)
		Me.sb.Name = "sb"
		Me.sb.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
		Me.sb.Size = New System.Drawing.Size(1310, 22)
		Me.sb.TabIndex = 1
		'
		'_sb_Panel1
		'
		Me._sb_Panel1.AutoSize = False
		Me._sb_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._sb_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._sb_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._sb_Panel1.Name = "_sb_Panel1"
		Me._sb_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._sb_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'tv
		'
		Me.tv.HideSelection = False
		Me.tv.ImageIndex = 0
		Me.tv.ImageList = Me.ImageList1
		Me.tv.Indent = 24
		Me.tv.ItemHeight = 20
		Me.tv.Location = New System.Drawing.Point(14, 40)
		Me.tv.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.tv.Name = "tv"
		Me.tv.SelectedImageIndex = 0
		Me.tv.Size = New System.Drawing.Size(398, 818)
		Me.tv.TabIndex = 0
		'
		'cmenuEditPrograms
		'
		Me.cmenuEditPrograms.ImageScalingSize = New System.Drawing.Size(24, 24)
		Me.cmenuEditPrograms.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmenuPNew, Me.cmenupEdit, Me.ToolStripMenuItem5, Me.cmenupcopy, Me.cmenuPDelete, Me.ToolStripMenuItem1, Me.cmenuPStart, Me.cmenupStop, Me.ToolStripMenuItem2, Me.cmenupload, Me.cmenupunload, Me.ToolStripMenuItem3})
		Me.cmenuEditPrograms.Name = "cmenuEditPrograms"
		Me.cmenuEditPrograms.Size = New System.Drawing.Size(162, 204)
		'
		'cmenuPNew
		'
		Me.cmenuPNew.Name = "cmenuPNew"
		Me.cmenuPNew.Size = New System.Drawing.Size(161, 22)
		Me.cmenuPNew.Text = "New"
		'
		'cmenupEdit
		'
		Me.cmenupEdit.Name = "cmenupEdit"
		Me.cmenupEdit.Size = New System.Drawing.Size(161, 22)
		Me.cmenupEdit.Text = "Edit"
		'
		'ToolStripMenuItem5
		'
		Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
		Me.ToolStripMenuItem5.Size = New System.Drawing.Size(158, 6)
		'
		'cmenupcopy
		'
		Me.cmenupcopy.Name = "cmenupcopy"
		Me.cmenupcopy.Size = New System.Drawing.Size(161, 22)
		Me.cmenupcopy.Text = "Copy"
		'
		'cmenuPDelete
		'
		Me.cmenuPDelete.Name = "cmenuPDelete"
		Me.cmenuPDelete.Size = New System.Drawing.Size(161, 22)
		Me.cmenuPDelete.Text = "Delete"
		'
		'ToolStripMenuItem1
		'
		Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
		Me.ToolStripMenuItem1.Size = New System.Drawing.Size(158, 6)
		'
		'cmenuPStart
		'
		Me.cmenuPStart.Name = "cmenuPStart"
		Me.cmenuPStart.Size = New System.Drawing.Size(161, 22)
		Me.cmenuPStart.Text = "Start program"
		'
		'cmenupStop
		'
		Me.cmenupStop.Name = "cmenupStop"
		Me.cmenupStop.Size = New System.Drawing.Size(161, 22)
		Me.cmenupStop.Text = "Stop program"
		'
		'ToolStripMenuItem2
		'
		Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
		Me.ToolStripMenuItem2.Size = New System.Drawing.Size(158, 6)
		'
		'cmenupload
		'
		Me.cmenupload.Name = "cmenupload"
		Me.cmenupload.Size = New System.Drawing.Size(161, 22)
		Me.cmenupload.Text = "Load program"
		'
		'cmenupunload
		'
		Me.cmenupunload.Name = "cmenupunload"
		Me.cmenupunload.Size = New System.Drawing.Size(161, 22)
		Me.cmenupunload.Text = "Unload program"
		'
		'ToolStripMenuItem3
		'
		Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
		Me.ToolStripMenuItem3.Size = New System.Drawing.Size(158, 6)
		'
		'SystemCommand
		'
		Me.SystemCommand.ImageScalingSize = New System.Drawing.Size(24, 24)
		Me.SystemCommand.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RestartMicroControllerToolStripMenuItem, Me.ClearFilesystemAndRestartToolStripMenuItem})
		Me.SystemCommand.Name = "SystemCommand"
		Me.SystemCommand.Size = New System.Drawing.Size(269, 48)
		Me.SystemCommand.Text = "System command"
		'
		'RestartMicroControllerToolStripMenuItem
		'
		Me.RestartMicroControllerToolStripMenuItem.Name = "RestartMicroControllerToolStripMenuItem"
		Me.RestartMicroControllerToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
		Me.RestartMicroControllerToolStripMenuItem.Text = "Force restart of MC"
		'
		'ClearFilesystemAndRestartToolStripMenuItem
		'
		Me.ClearFilesystemAndRestartToolStripMenuItem.Name = "ClearFilesystemAndRestartToolStripMenuItem"
		Me.ClearFilesystemAndRestartToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
		Me.ClearFilesystemAndRestartToolStripMenuItem.Text = "Clear filesystem and force restart MC"
		'
		'cMenuModelica
		'
		Me.cMenuModelica.ImageScalingSize = New System.Drawing.Size(24, 24)
		Me.cMenuModelica.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cMenuModelicaAddModel, Me.cMenuModelicaEditModel, Me.cMenuModelicaDeleteModel, Me.ToolStripMenuItem9, Me.cMenuModelicaVars})
		Me.cMenuModelica.Name = "cMenuModelica"
		Me.cMenuModelica.Size = New System.Drawing.Size(184, 98)
		'
		'cMenuModelicaAddModel
		'
		Me.cMenuModelicaAddModel.Name = "cMenuModelicaAddModel"
		Me.cMenuModelicaAddModel.Size = New System.Drawing.Size(183, 22)
		Me.cMenuModelicaAddModel.Text = "Add/update  model"
		'
		'cMenuModelicaEditModel
		'
		Me.cMenuModelicaEditModel.Name = "cMenuModelicaEditModel"
		Me.cMenuModelicaEditModel.Size = New System.Drawing.Size(183, 22)
		Me.cMenuModelicaEditModel.Text = "Edit model"
		'
		'cMenuModelicaDeleteModel
		'
		Me.cMenuModelicaDeleteModel.Name = "cMenuModelicaDeleteModel"
		Me.cMenuModelicaDeleteModel.Size = New System.Drawing.Size(183, 22)
		Me.cMenuModelicaDeleteModel.Text = "Delete model"
		'
		'ToolStripMenuItem9
		'
		Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
		Me.ToolStripMenuItem9.Size = New System.Drawing.Size(180, 6)
		'
		'cMenuModelicaVars
		'
		Me.cMenuModelicaVars.Name = "cMenuModelicaVars"
		Me.cMenuModelicaVars.Size = New System.Drawing.Size(183, 22)
		Me.cMenuModelicaVars.Text = "Add/Delete variables"
		'
		'LogTimer
		'
		Me.LogTimer.Enabled = True
		Me.LogTimer.Interval = 1000
		'
		'cMenuPython
		'
		Me.cMenuPython.ImageScalingSize = New System.Drawing.Size(24, 24)
		Me.cMenuPython.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewPythonScriptToolStripMenuItem, Me.pyAddScript, Me.PyEditScript, Me.pyDeleteScript, Me.ToolStripMenuItem12, Me.CreateDirectoryToolStripMenuItem, Me.AddExistingFolderToolStripMenuItem, Me.ToolStripMenuItem10, Me.ShowPythonErrorsToolStripMenuItem})
		Me.cMenuPython.Name = "cMenuModelica"
		Me.cMenuPython.Size = New System.Drawing.Size(178, 170)
		'
		'NewPythonScriptToolStripMenuItem
		'
		Me.NewPythonScriptToolStripMenuItem.Name = "NewPythonScriptToolStripMenuItem"
		Me.NewPythonScriptToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
		Me.NewPythonScriptToolStripMenuItem.Text = "New python script"
		'
		'pyAddScript
		'
		Me.pyAddScript.Name = "pyAddScript"
		Me.pyAddScript.Size = New System.Drawing.Size(177, 22)
		Me.pyAddScript.Text = "Add existing file"
		'
		'PyEditScript
		'
		Me.PyEditScript.Name = "PyEditScript"
		Me.PyEditScript.Size = New System.Drawing.Size(177, 22)
		Me.PyEditScript.Text = "Edit python script"
		'
		'pyDeleteScript
		'
		Me.pyDeleteScript.Name = "pyDeleteScript"
		Me.pyDeleteScript.Size = New System.Drawing.Size(177, 22)
		Me.pyDeleteScript.Text = "Delete pyton script"
		'
		'ToolStripMenuItem12
		'
		Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
		Me.ToolStripMenuItem12.Size = New System.Drawing.Size(174, 6)
		'
		'CreateDirectoryToolStripMenuItem
		'
		Me.CreateDirectoryToolStripMenuItem.Name = "CreateDirectoryToolStripMenuItem"
		Me.CreateDirectoryToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
		Me.CreateDirectoryToolStripMenuItem.Text = "Create directory"
		'
		'AddExistingFolderToolStripMenuItem
		'
		Me.AddExistingFolderToolStripMenuItem.Name = "AddExistingFolderToolStripMenuItem"
		Me.AddExistingFolderToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
		Me.AddExistingFolderToolStripMenuItem.Text = "Add existing folder"
		'
		'ToolStripMenuItem10
		'
		Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
		Me.ToolStripMenuItem10.Size = New System.Drawing.Size(174, 6)
		'
		'ShowPythonErrorsToolStripMenuItem
		'
		Me.ShowPythonErrorsToolStripMenuItem.Name = "ShowPythonErrorsToolStripMenuItem"
		Me.ShowPythonErrorsToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
		Me.ShowPythonErrorsToolStripMenuItem.Text = "Show python errors"
		'
		'OpenFileDialog1
		'
		Me.OpenFileDialog1.FileName = "OpenFileDialog1"
		'
		'cmsUserFiles
		'
		Me.cmsUserFiles.ImageScalingSize = New System.Drawing.Size(24, 24)
		Me.cmsUserFiles.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UploadFileToXC05ToolStripMenuItem, Me.DownloadFileFromXC05ToolStripMenuItem, Me.ToolStripMenuItem11, Me.DeleteFileInXC05ToolStripMenuItem})
		Me.cmsUserFiles.Name = "cmsUserFiles"
		Me.cmsUserFiles.Size = New System.Drawing.Size(207, 76)
		'
		'UploadFileToXC05ToolStripMenuItem
		'
		Me.UploadFileToXC05ToolStripMenuItem.Name = "UploadFileToXC05ToolStripMenuItem"
		Me.UploadFileToXC05ToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
		Me.UploadFileToXC05ToolStripMenuItem.Text = "Upload file to XC05"
		'
		'DownloadFileFromXC05ToolStripMenuItem
		'
		Me.DownloadFileFromXC05ToolStripMenuItem.Name = "DownloadFileFromXC05ToolStripMenuItem"
		Me.DownloadFileFromXC05ToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
		Me.DownloadFileFromXC05ToolStripMenuItem.Text = "Download file from XC05"
		'
		'ToolStripMenuItem11
		'
		Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
		Me.ToolStripMenuItem11.Size = New System.Drawing.Size(203, 6)
		'
		'DeleteFileInXC05ToolStripMenuItem
		'
		Me.DeleteFileInXC05ToolStripMenuItem.Name = "DeleteFileInXC05ToolStripMenuItem"
		Me.DeleteFileInXC05ToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
		Me.DeleteFileInXC05ToolStripMenuItem.Text = "Delete file in XC05"
		'
		'frmMain
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(1310, 436)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.lv)
		Me.Controls.Add(Me.sb)
		Me.Controls.Add(Me.tv)
		Me.Controls.Add(Me.MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.IsMdiContainer = True
		Me.Location = New System.Drawing.Point(11, 54)
		Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.Name = "frmMain"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "MicroController programming tool  -  [Main Window]"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.cmenuEdit.ResumeLayout(False)
		Me.sb.ResumeLayout(False)
		Me.sb.PerformLayout()
		CType(Me.lp, System.ComponentModel.ISupportInitialize).EndInit()
		Me.cmenuEditPrograms.ResumeLayout(False)
		Me.SystemCommand.ResumeLayout(False)
		Me.cMenuModelica.ResumeLayout(False)
		Me.cMenuPython.ResumeLayout(False)
		Me.cmsUserFiles.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
End Class
