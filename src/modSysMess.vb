' Turns a text reply into entries of the shared SysMessages record: a reply saying "no message
' present" sets Finished, and any other reply adds one entry built from the lines after the one
' containing "queue".
Option Compare Text

Module modSysMess

    Public Structure typMessages
        Dim nr As Integer
        Dim Mess() As String
        Dim ErrorGroup() As String
        Dim Finished As Boolean
    End Structure

    Public SysMessages As typMessages

    Public Const MaxMESS = 10

    Sub DecodeSysMess(ByVal str1 As String)

        On Error Resume Next
        Dim i, j As Integer
        Dim str2() As String
        Dim nLines As Integer
        Dim str3 As String

        If InStr(1, str1, "no message present", vbTextCompare) Then
            SysMessages.Finished = True
        Else

            j = InStr(1, str1, "queue", vbTextCompare)
            j = FindNextLine(str1, j)

            While j
                nLines += 1
                ReDim Preserve str2(nLines)
                str2(nLines) = GetCurrentLine(str1, j)
                j = FindNextLine(str1, j)
            End While

            ' Entries start at index 1, and both arrays grow by one per call, so Mess and
            ' ErrorGroup stay aligned.
            SysMessages.nr += 1
            ReDim Preserve SysMessages.Mess(SysMessages.nr)
            ReDim Preserve SysMessages.ErrorGroup(SysMessages.nr)

            For i = 1 To nLines
                str2(i) = Replace(str2(i), vbTab, "", 1, , vbTextCompare)
                str2(i) = Replace(str2(i), vbCr, "", 1, , vbTextCompare)
                str2(i) = Replace(str2(i), vbLf, "", 1, , vbTextCompare)
                str2(i) = Trim(str2(i))

                If i <= nLines - 2 Then
                    If str2(i) <> "" Then
                        str3 = str3 & str2(i) & " "
                    End If
                End If

            Next i
            SysMessages.Mess(SysMessages.nr) = str3
            SysMessages.ErrorGroup(SysMessages.nr) = Trim(str2(nLines - 1))

        End If
    End Sub

End Module
