' Builds and tears down the main window, and declares its menu items, menu separators and one
' private string field. The constructor runs InitializeComponent. Dispose frees the form's
' components container before the base Form cleans up. The menu fields are declared WithEvents so
' that event handlers can bind to them by name.
#Region "imports"
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.IO.Ports
Imports System.IO.File
Imports FastColoredTextBoxNS
#End Region

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run before any menu field is used, because every WithEvents field
    ''' here stays Nothing until something assigns it; the debugger attribute makes stepping skip
    ''' this body.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only for an explicit Dispose call, so the container is released then
        ' and skipped on the finalizer path.
        If Disposing Then
            ' The container may never have been created, so it is checked for Nothing before
            ' disposal.
            If components IsNot Nothing Then components.Dispose()
        End If
        ' Runs on both paths so the base Form always releases its own resources.
        MyBase.Dispose(Disposing)
    End Sub

#Region "Declares for Project, ribbon, menus"

    ''' <summary>
    ''' Being WithEvents, assigning a new item to any of these fields moves attached Handles-clause
    ''' handlers to that item.
    ''' </summary>
    Public WithEvents mnuNewProj As ToolStripMenuItem
    Public WithEvents mnuOpenProj As ToolStripMenuItem
    Public WithEvents spas As ToolStripSeparator
    Public WithEvents mnuSaveProj As ToolStripMenuItem
    Public WithEvents mnuSaveAs As ToolStripMenuItem
    Public WithEvents gadgsdg As ToolStripSeparator
    Public WithEvents mnuImportDefs As ToolStripMenuItem
    Public WithEvents mnuExportDefintions As ToolStripMenuItem
    Public WithEvents mnuImport As ToolStripMenuItem
    Public WithEvents asdghaeergad As ToolStripSeparator
    Public WithEvents mnuUpdate As ToolStripMenuItem
    Public WithEvents mnuConfigIP As ToolStripMenuItem
    Public WithEvents mnuSearchC As ToolStripMenuItem
    Public WithEvents sepa As ToolStripSeparator
    Public WithEvents mnuDownload As ToolStripMenuItem
    Public WithEvents mnuInclude As ToolStripMenuItem
    Public WithEvents mnuIncludePaging As ToolStripMenuItem
    Public WithEvents mqwer As ToolStripSeparator
    Public WithEvents mnuExportFdo As ToolStripMenuItem
    Public WithEvents mnuFirstDoc As ToolStripMenuItem
    Public WithEvents sepadad As ToolStripSeparator
    Public WithEvents mnuClear As ToolStripMenuItem
    Public WithEvents mnuDownloadtounit As ToolStripMenuItem
    Public WithEvents mnuUpload As ToolStripMenuItem
    Public WithEvents agasdgasdgsdg As ToolStripSeparator
    Public WithEvents mnub1 As ToolStripMenuItem
    Public WithEvents mnub2 As ToolStripMenuItem
    Public WithEvents asdfasdf As ToolStripSeparator
    Public WithEvents mnuIncludeFromOther As ToolStripMenuItem
    Public WithEvents asdgasdgasdgsdag As ToolStripSeparator
    Public WithEvents mnuSettings As ToolStripMenuItem
    Public WithEvents mnuDumpB As ToolStripMenuItem
    Public WithEvents mnuLoadBArea As ToolStripMenuItem
    Public WithEvents sepop As ToolStripSeparator
    Public WithEvents _lp_0 As ToolStripMenuItem
    Public WithEvents asdgasfwQERQEGTWQE As ToolStripSeparator
    Public WithEvents mnuExit As ToolStripMenuItem
    Public WithEvents mnuFile As ToolStripMenuItem
    Public WithEvents mnuNew As ToolStripMenuItem
    Public WithEvents mnuProps As ToolStripMenuItem
    Public WithEvents mnuDelete As ToolStripMenuItem
    Public WithEvents mnuPSepStart As ToolStripSeparator
    Public WithEvents mnuPrun As ToolStripMenuItem
    Public WithEvents mnuPLoad As ToolStripMenuItem
    Public WithEvents mnuPStop As ToolStripMenuItem
    Public WithEvents mnuPUnload As ToolStripMenuItem
    Public WithEvents mnuCopyPr As ToolStripMenuItem
    Public WithEvents mnubsep9 As ToolStripSeparator
    Public WithEvents mnuPDOWN As ToolStripMenuItem
    Public WithEvents mnuEdit As ToolStripMenuItem
    Public WithEvents mnuTest1 As ToolStripMenuItem
    Public WithEvents mnuDecodeBarea As ToolStripMenuItem
#End Region

#Region "Declares for form"

    ''' <summary>
    ''' Class-level Dim makes this Private; starting at an empty string rather than Nothing lets
    ''' comparisons and concatenation work before the first assignment.
    ''' </summary>
    Dim LastPPATH As String = ""

#End Region

End Class
