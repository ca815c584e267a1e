' Wraps a native library shipped as the mcdraw resource. Init writes the resource bytes to a temp
' file, loads it with LoadLibrary, resolves five exports into delegates and then calls InitDraw.
' The public methods forward to those delegates, passing byte arrays to native code. Destroy
' unloads the library and deletes the temp file, so Init must come first and Destroy last.
Imports System.Runtime.InteropServices
Public Class iMcDraw
    ''' <summary>
    ''' Module handle returned by LoadLibrary; 0 means the library is not loaded.
    ''' </summary>
    Private hLib As Integer = 0
    Private sFileName As String
    Private fPtr As IntPtr
    <DllImport("kernel32.dll", CharSet:=CharSet.Auto, _
    SetLastError:=True)> _
    Private Shared Function LoadLibrary(ByVal lpLibFileName As String) As Integer
    End Function

    <DllImport("kernel32.dll")> _
    Private Shared Function GetProcAddress _
        (ByVal hModule As Integer, ByVal _
         lpProcName As String) As IntPtr
    End Function

    <DllImport("kernel32.dll")> _
    Private Shared Function FreeLibrary _
        (ByVal hModule As Integer) As Boolean
    End Function

    ''' <summary>
    ''' The delegate signatures must match the native exports. Arrays are marshalled as pointers, so
    ''' their lengths are passed separately.
    ''' </summary>
    Private Delegate Function _sort _
        (<MarshalAs(UnmanagedType.LPArray)> ByVal pb1() As Byte, ByVal NrOfBytesP1 As Integer, _
         <MarshalAs(UnmanagedType.LPArray)> ByVal pb2() As Byte, ByVal NrOfBytesP2 As Integer) As Integer

    Dim msort As _sort

    Private Delegate Function _check _
        (<MarshalAs(UnmanagedType.LPArray)> ByVal pb1() As Byte, ByVal NrOfBytesP1 As Integer, _
         <MarshalAs(UnmanagedType.LPArray)> ByVal pb2() As Byte, ByVal NrOfBytesP2 As Integer) As Integer

    Dim mcheck As _check

    Private Delegate Function _init() As Integer

    Dim minit As _init

    Private Delegate Function _dump1() As Integer

    Dim mdump1 As _dump1

    Private Delegate Function _dump2 _
    (<MarshalAs(UnmanagedType.LPArray)> ByVal b() As Byte) As Integer

    Dim mdump2 As _dump2

    Public Sub Init()
        Dim a() As Byte
        a = My.Resources.mcdraw
        sFileName = IO.Path.GetTempFileName
        IO.File.WriteAllBytes(sFileName, a)
        hLib = LoadLibrary(sFileName)
        ' Any failed step exits early, so that delegate and all later ones stay Nothing and
        ' InitDraw is never called. Calling the forwarding methods then raises
        ' NullReferenceException.
        If hLib = 0 Then Exit Sub
        fPtr = GetProcAddress(hLib, "SortProgram")
        If fPtr = 0 Then Exit Sub
        msort = DirectCast(Marshal.GetDelegateForFunctionPointer _
                          (fPtr, GetType(_sort)), _sort)
        fPtr = GetProcAddress(hLib, "CheckModule")
        If fPtr = 0 Then Exit Sub
        mcheck = DirectCast(Marshal.GetDelegateForFunctionPointer _
                          (fPtr, GetType(_check)), _check)
        fPtr = GetProcAddress(hLib, "InitDraw")
        If fPtr = 0 Then Exit Sub
        minit = DirectCast(Marshal.GetDelegateForFunctionPointer _
                          (fPtr, GetType(_init)), _init)

        fPtr = GetProcAddress(hLib, "DumpDefinitions")
        If fPtr = 0 Then Exit Sub
        mdump1 = DirectCast(Marshal.GetDelegateForFunctionPointer _
                          (fPtr, GetType(_dump1)), _dump1)

        fPtr = GetProcAddress(hLib, "DumpDefinitions2")
        If fPtr = 0 Then Exit Sub
        mdump2 = DirectCast(Marshal.GetDelegateForFunctionPointer _
                          (fPtr, GetType(_dump2)), _dump2)

        ' InitDraw runs only after all five exports resolved.
        minit.Invoke()
    End Sub

    Public Function SortProgram(ByVal pb1() As Byte, ByVal NrOfBytesP1 As Integer, _
                                ByVal pb2() As Byte, ByVal NrOfBytesP2 As Integer) As Integer
        Dim res As Integer = msort.Invoke(pb1, NrOfBytesP1, pb2, NrOfBytesP2)
        Return res
    End Function

    Public Function CheckModule(ByVal pb1() As Byte, ByVal NrOfBytesP1 As Integer, _
                                ByVal pb2() As Byte, ByVal NrOfBytesP2 As Integer) As Integer
        Dim res As Integer = mcheck.Invoke(pb1, NrOfBytesP1, pb2, NrOfBytesP2)
        Return res
    End Function

    Public Function DumpDefinitions() As Integer
        Dim res As Integer = 0
        res = mdump1.Invoke()
        Return res
    End Function

    Public Function DumpDefinitions2(ByVal b() As Byte) As Integer
        Dim res As Integer = 0
        res = mdump2.Invoke(b)
        Return res
    End Function

    Public Sub Destroy()
        ' The library is freed before Kill, because Windows does not delete a file while it is
        ' loaded as a module.
        FreeLibrary(hLib)
        hLib = 0
        Kill(sFileName)
        sFileName = ""
    End Sub
End Class
