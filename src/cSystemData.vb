''' <summary>
''' Passwords, users and date of a unit (system settings rows R1 to R4). The passwords and users
''' come from files 1570 and 1623 to 1626 (SREC.DecodeSystemSetupFile), the date from the date
''' reply (module1.DecodeDate).
''' </summary>
Friend Class cSystemData
    Public Password As String
    Public PWCon As String
    Public PWSlip As String
    Public UserCon As String
    Public UserSlip As String
    Public DateDefined As Boolean
    Public SystemDate As Date

    ''' <summary>
    ''' Text for the unit, one answer per line. sType 0: program protection password, sCurrent is
    ''' the new password. 1 (connect) and 3 (serial IP): sCurrent the user, sNew the password. The
    ''' stored old password (and user) is answered first when one is set, as frmPassw asks for the
    ''' old one only then. 5: sets the unit's date to the PC's, written as the date reply reads.
    ''' </summary>
    Public Function CreateEditString(ByVal sType As Integer, ByVal sCurrent As String, ByVal sNew As String) As String
        On Error Resume Next
        Dim s, sUser, sPw As String
        Select Case sType
            Case 0
                s = "password" & vbCr
                If Password <> "" Then s = s & Password & vbCr
                s = s & sCurrent & vbCr
            Case 1, 3
                If sType = 1 Then
                    s = "useradmin" & vbCr : sUser = UserCon : sPw = PWCon
                Else
                    s = "userslip" & vbCr : sUser = UserSlip : sPw = PWSlip
                End If
                If sPw <> "" Then s = s & sUser & vbCr & sPw & vbCr
                s = s & sCurrent & vbCr & sNew & vbCr
            Case 5
                s = "date " & Now.ToString("ddd MMM d HH:mm:ss yyyy", Globalization.CultureInfo.InvariantCulture) & vbCr
        End Select
        CreateEditString = s
    End Function
End Class
