' Creates the shared logger with tag "mess", starts it, and names priorities 1 to 5 for comparison
' against CurrentPRIOR.
Option Strict Off
Option Explicit On
Module messGlobal
	Public messOBJ As messCLOG
	
	Public Const messPRIOR_CRITICAL As Integer = 1
	Public Const messPRIOR_HIGH As Integer = 2
	Public Const messPRIOR_MIDDLE As Integer = 3
	Public Const messPRIOR_LOW As Integer = 4
	Public Const messPRIOR_LOWLOW As Integer = 5
	
	Public Sub messINIT()
		On Error Resume Next
		
		messOBJ = New messCLOG
		messOBJ.TagName = "mess"
		messOBJ.Description = "Controller Application Logger"
		messOBJ.StartLog()
	End Sub
End Module
