' Appends timestamped, tab-separated messages to a text log, keeping only those whose priority
' number is at or below CurrentPRIOR, which persists as a binary Integer in a matching .cnf file.
' Setting TagName derives both file paths and loads the saved threshold, so it must come before
' StartLog. StartLog opens the log for append and writes a start banner, LogMess writes the lines,
' and StopLog writes an end banner and closes the file. DontStop keeps the banners out of Debug
' output.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class messCLOG
	
	Private Structure SYSTEMTIME
		Dim wYear As Short
		Dim wMonth As Short
		Dim wDayOfWeek As Short
		Dim wDay As Short
		Dim wHour As Short
		Dim wMinute As Short
		Dim wSecond As Short
		Dim wMilliseconds As Short
	End Structure
	' kernel32 GetLocalTime is not to be had under Mono: the fields come from Now.
	Private Sub GetLocalTime(ByRef lpSystemTime As SYSTEMTIME)
		Dim n As Date = Now
		lpSystemTime.wYear = n.Year : lpSystemTime.wMonth = n.Month : lpSystemTime.wDay = n.Day : lpSystemTime.wDayOfWeek = n.DayOfWeek
		lpSystemTime.wHour = n.Hour : lpSystemTime.wMinute = n.Minute : lpSystemTime.wSecond = n.Second : lpSystemTime.wMilliseconds = n.Millisecond
	End Sub
	
	Private LogOn As Boolean
	Private FileNum As Short
	Public CurrentPRIOR As Integer
	Private mTagName As String
	Private mLogFileName As String
	Private mConfFileName As String
	Public Description As String
	Private DontStop As Boolean
	
	Private Function GetTime() As String
		On Error Resume Next
		
		Dim LTime As SYSTEMTIME
		Dim Ret As String
		
		GetLocalTime(LTime)
		' Format "00" only pads, so the year keeps all its digits and the result has the form
		' year, month and day run together, a space, hh:mm:ss, then a comma and three-digit
		' milliseconds.
		Ret = CStr(VB6.Format(LTime.wYear, "00")) & CStr(VB6.Format(LTime.wMonth, "00")) & CStr(VB6.Format(LTime.wDay, "00")) & " " & CStr(VB6.Format(LTime.wHour, "00")) & ":" & CStr(VB6.Format(LTime.wMinute, "00")) & ":" & CStr(VB6.Format(LTime.wSecond, "00")) & "," & CStr(VB6.Format(LTime.wMilliseconds, "000"))
		GetTime = Ret
	End Function
	
	Public Sub SaveConf()
		On Error Resume Next
		
		Dim num As Short
		
		num = FreeFile
		FileOpen(num, mConfFileName, OpenMode.Binary)
		FilePut(num, CurrentPRIOR)
		FileClose(num)
	End Sub
	
	''' <summary>
	''' If no .cnf exists, CurrentPRIOR keeps the constructor default of 1.
	''' </summary>
	Private Sub OpenConf()
		On Error Resume Next
		
		Dim num As Short
		
		If Dir(mConfFileName) = "" Then Exit Sub
		num = FreeFile
		FileOpen(num, mConfFileName, OpenMode.Binary)
		FileGet(num, CurrentPRIOR)
		FileClose(num)
	End Sub
	
	Public Sub StartLog()
		On Error Resume Next
		
		' Closing first stops a repeated StartLog from leaking the earlier handle.
		If LogOn Then FileClose(FileNum)
		
		LogOn = True
		DontStop = True
		FileNum = FreeFile
		FileOpen(FileNum, mLogFileName, OpenMode.Append)
		
		' Two lines with empty fields set each session apart from older content kept by append
		' mode.
		LogMess(1, "", "", "")
		LogMess(1, "", "", "")
		LogMess(1, "STARTUP", "STARTUP", " ************* " & Description & " Started ***********")
		
		DontStop = False
	End Sub
	
	''' <summary>
	''' Closing and reopening pushes buffered output to disk without losing content, because the
	''' file reopens in append mode.
	''' </summary>
	Public Sub ForceSave()
		On Error Resume Next
		If LogOn Then
			FileClose(FileNum)
			FileNum = FreeFile
			FileOpen(FileNum, mLogFileName, OpenMode.Append)
		End If
	End Sub
	
	''' <summary>
	''' The minute of the last logged message, used by LogMess to decide when to flush.
	''' </summary>
	Dim ao As Short
	
	Public Sub LogMess(ByVal Prior As Integer, ByVal Source As String, ByVal Proc As String, ByVal ErrText As String)
		On Error Resume Next
		If LogOn Then
			' Lower numbers are more urgent. With CurrentPRIOR = 3, priorities 1 to 3 are written
			' and 4 and 5 are dropped.
			If Prior <= CurrentPRIOR Then
				Dim lmin As Short
				Dim txt As String
				lmin = Minute(Now)
				' The first message written in a new minute flushes everything written before it.
				If lmin <> ao Then ao = lmin : ForceSave()
				txt = GetTime & vbTab & Source & vbTab & Proc & vbTab & ErrText
				PrintLine(FileNum, txt)
				If Prior = 1 And Not DontStop Then
					Debug.Print(txt)
				End If
			End If
		End If
	End Sub
	
	Public Sub StopLog()
		On Error Resume Next
		If LogOn Then
			DontStop = True
			LogMess(1, "           ", "StopLog", " ************* " & Description & " Ended ***********")
			FileClose(FileNum)
			LogOn = False
			DontStop = False
		End If
	End Sub
	
	Public WriteOnly Property TagName() As String
		Set(ByVal Value As String)
			On Error Resume Next
			mTagName = Value
			' TagName "mess" gives Mess\mess.txt and Mess\mess.cnf under AppSettingsPath.
			If Dir(AppSettingsPath & "\Mess", FileAttribute.Directory) = "" Then MkDir(AppSettingsPath & "\Mess")
			mLogFileName = AppSettingsPath & "\Mess\" & Value & ".txt"
			mConfFileName = AppSettingsPath & "\Mess\" & Value & ".cnf"
			OpenConf()
		End Set
	End Property
	
	Private Sub Class_Initialize_Renamed()
		On Error Resume Next
		CurrentPRIOR = 1
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
End Class
