Option Compare Text
Option Explicit On 

Module modLogMess
    '********************************************************************************************    
    '** modLogMess - Module
    '** some functions and sub's to log the network messages
    '*** used for debug purposes - only for server ....
    '*** LOGMESSON - is activated with the menu structure (demoter client part)
    '*** outputs are done in a file Server_Smart\LogMess.txt
    '*****************************************

    Public LOGMESSON As Boolean 'Flag for logging on/off
    ''' <summary>
    ''' File number of LogMess.txt, valid only between StartLogMess and StopLogMess.
    ''' </summary>
    Public mLogFileNr As Short

    '********************************************************************************************    
    '** InitLogMess - Sub
    '** is used to init the logging of the message and to get the log file number
    '** if the file does not exists the logging is disabled
    '*****************************************
    Public Sub InitLogMess()
        Dim f As Short
        On Error Resume Next
        '*** We read out the actual state of the log value
        If LCase(Dir(AppSettingsPath & "\lgm.dat", FileAttribute.Normal)) = "" Then Exit Sub
        f = FreeFile()
        FileOpen(f, AppSettingsPath & "\lgm.dat", OpenMode.Binary)
        ' The file holds only the raw Boolean written by SaveLogMess.
        FileGet(f, LOGMESSON)
        FileClose(f)
    End Sub
    '********************************************************************************************    
    '** SaveLogMess - sub
    '** store the state of the logging flag   
    '************************************************************
    Public Sub SaveLogMess()
        Dim f As Short
        On Error Resume Next
        f = FreeFile()
        FileOpen(f, AppSettingsPath & "\lgm.dat", OpenMode.Binary)
        FilePut(f, LOGMESSON)
        FileClose(f)
    End Sub
    '********************************************************************************************    
    '** LogMessLog - sub
    '** print all outputs to the logfile for debug purpose (LOGMESSON = TRUE)
    '************************************************************
    Public Sub LogMessLog(ByVal str1 As String)
        '*** Print only if flag is set
        On Error Resume Next
        If LOGMESSON = False Then Exit Sub
        ' Requires StartLogMess to have opened the file; otherwise the write fails and the error
        ' is skipped. Each line starts with the current date and time.
        PrintLine(mLogFileNr, Now & " " & str1)
    End Sub
    '********************************************************************************************    
    '** SaveLog - sub 
    '** closes and reopens the log file so that the written messages are saved
    '*******************************************************
    Public Sub SaveLog()
        On Error Resume Next
        ' Closing writes the buffered lines to disk. Reopening in Append mode continues after
        ' them.
        Call StopLogMess()
        Call StartLogMess()
    End Sub
    '********************************************************************************************    
    '** StartLogMess - sub 
    '************************************************************
    Public Sub StartLogMess()
        On Error Resume Next
        If LOGMESSON = False Then Exit Sub
        mLogFileNr = FreeFile()
        ' Append mode creates the file when missing and keeps earlier messages.
        FileOpen(mLogFileNr, AppSettingsPath & "\LogMess.txt", OpenMode.Append)
    End Sub
    '********************************************************************************************    
    '** StopLogMess - sub 
    '************************************************************
    Public Sub StopLogMess()
        On Error Resume Next
        ' Because of this check, StopLogMess must run before LOGMESSON is set to False, or the
        ' file stays open.
        If LOGMESSON = False Then Exit Sub
        FileClose(mLogFileNr)
    End Sub

End Module
