' Declares the main form's menu items, timers, text box, list view, tree view, status strip, image
' list and menu item array as WithEvents fields, so the form's methods can bind to their events
' through Handles clauses.
Option Strict Off
Option Explicit On

Imports System.Threading
Imports System.CodeDom
Imports FastColoredTextBoxNS

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Being Public, these fields can be read and replaced from outside the form; assigning a new
	''' object to a field moves any Handles bindings onto that object.
	''' </summary>
	Public WithEvents mnuTest As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuLogWindow As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuConnecttoUnit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDissconnectFromUnit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuConnect As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	''' <summary>
	''' These are Windows Forms timers, so their Tick events run on the UI thread and may touch the
	''' form's controls directly.
	''' </summary>
	Public WithEvents tmrGetPac As System.Windows.Forms.Timer
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Timer3 As System.Windows.Forms.Timer
	Public WithEvents tmrLoadProg As System.Windows.Forms.Timer
	Public WithEvents tmr As System.Windows.Forms.Timer
	Public WithEvents Timer2 As System.Windows.Forms.Timer
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents lv As System.Windows.Forms.ListView
	Public WithEvents _sb_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents sb As System.Windows.Forms.StatusStrip
	Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	Public WithEvents tv As System.Windows.Forms.TreeView
	Public WithEvents lp As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
End Class
