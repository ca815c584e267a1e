Friend Class frmExp2
    Inherits System.Windows.Forms.Form
	
    Private mm As cModule
    Private mProg As cProgram
    Private mblnSaved As Boolean
    Private mt As TelnetConnection

    ''' <summary>
    ''' Returns True only when Save sent at least one changed count; a module with no expandable
    ''' wires returns False without showing the dialog.
    ''' </summary>
    Public Function ShowWindow(ByRef owner_Renamed As System.Windows.Forms.Form, ByRef m As cModule, ByRef prog As cProgram, ByRef lt As TelnetConnection) As Boolean
        Dim d As Collection, dw As dWire
        Dim i As Integer

        On Error Resume Next

        mblnSaved = False
        d = m.GetExpandables()

        If d.Count = 0 Then
            Exit Function
        End If

        'UPGRADE_NOTE: Object mProg may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        mProg = Nothing
        mProg = prog
        'UPGRADE_NOTE: Object mm may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        mm = Nothing
        mm = m
      'UPGRADE_NOTE: Object mt may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
      mt = Nothing
      mt = lt

      Label1.Text = UCase(m.ModName) & " " & CStr(m.ModID)

      grd.ShowEditingIcon = False
      grd.Columns.Add("R1", "Nr. of exp.")
      grd.Rows.Add(d.Count)
      i = 0
      ' Rows follow the order of GetExpandables, and cmdSave matches them to the wires of mm.c by
      ' position.
      For Each dw In d
         grd.Rows(i).HeaderCell.Value = SRECMODDEF.GetTypeText(dw.mtype) & ": " & UCase(dw.Text)
         grd.Rows(i).SetValues(dw.ExpandNr)
         i = i + 1
      Next dw

        Compatibility.VB6.ShowForm(Me, Compatibility.VB6.FormShowConstants.Modal, owner_Renamed)

      'UPGRADE_NOTE: Object mProg may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
      mProg = Nothing
      'UPGRADE_NOTE: Object mm may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
      mm = Nothing
      'UPGRADE_NOTE: Object mt may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
      mt = Nothing

        Me.Close()

        ShowWindow = mblnSaved

    End Function

    ''' <summary>
    ''' Sends m only if it is changed and passes CheckModuleData; Nothing or unchanged returns True
    ''' without sending. The non-block path reads mProg, which is set only while ShowWindow runs.
    ''' </summary>
    Public Function CheckEditModule(ByRef mt As TelnetConnection, ByRef m As cModule) As Boolean

        Dim strData As String, m2 As cModule
        Dim i As Integer

        On Error Resume Next

        CheckEditModule = True

        If m Is Nothing Then
            CheckEditModule = True
            Exit Function
        End If

        If m.Changed = False Then
            CheckEditModule = True
            Exit Function
        End If
        If m.CheckModuleData("Module: " & UCase(m.ModName) & " " & CStr(m.ModID)) = False Then
            CheckEditModule = False
            Exit Function
        End If

        If m.IsBlock Then
            strData = m.CreateEditString(Not m.IsNew)
            ExecuteCommand(20, mt, Nothing, m.ModID, strData, Nothing, Nothing, Nothing, Nothing)

            ExecuteCommand(23, mt, Nothing, 0, "", Nothing, Nothing, Nothing, Nothing)

            m.Changed = False
            m.IsNew = False
        Else
            ' A non-block module is sent under its block's ID, after the block's own edit string.
            m2 = mProg.Blocks("b1" & CStr(m.BlockID))

            strData = m2.CreateEditString(True)
            ExecuteCommand(20, mt, Nothing, m2.ModID, strData, Nothing, Nothing, Nothing, Nothing)

            If m.IsNew Then
                strData = m.CreateEditString(False)
                ExecuteCommand(20, mt, Nothing, m2.ModID, strData, Nothing, Nothing, Nothing, Nothing)
                ExecuteCommand(23, mt, Nothing, 0, "", Nothing, Nothing, Nothing, Nothing)
            Else
                strData = m.CreateEditString(True)
                ExecuteCommand(20, mt, Nothing, m2.ModID, strData, Nothing, Nothing, Nothing, Nothing)
                ExecuteCommand(23, mt, Nothing, 0, "", Nothing, Nothing, Nothing, Nothing)
            End If

            m.Changed = False
            m.IsNew = False
        End If

        CheckEditModule = True

    End Function

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        On Error Resume Next
        mblnSaved = False
        ' Hide, not Close, so ShowDialog returns and ShowWindow clears its fields.
        Me.Hide()
    End Sub

    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        Dim dw As dWire, nr As Integer, i As Integer
        Dim ex() As Byte, nr2 As Byte
        Dim col As Collection
        Dim blnChanged As Boolean, m2 As cModule
        Dim res As Boolean

        On Error Resume Next

        ' ex is 1-based and index 0 stays unused, so ex(nr) lines up with the nr-th expandable
        ' wire.
        ReDim ex(grd.Rows.Count)

        For i = 1 To grd.Rows.Count
            ' Byte.TryParse rejects text and anything outside 0-255; the dialog stays open and
            ' nothing is changed.
            If Byte.TryParse(CStr(grd.Rows(i - 1).Cells(0).Value), nr2) = False Then
                MsgBox("Invalid value. Must be beetween (0-255).", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ex(i) = nr2
        Next

        ' Taken before any SetExpansions; LoadModule on the failure path below is its counterpart.
        mm.SaveModule()

        nr = 0
        For Each dw In mm.c
            If dw.Expandable Then
                col = Nothing
                col = New Collection
                nr = nr + 1
                ' Recorded for every expandable wire, changed or not.
                dw.OldExpandNr = dw.ExpandNr
                If dw.ExpandNr <> ex(nr) Then
                    mm.SetExpansions(dw, ex(nr), col)
                    blnChanged = True
                End If
            End If
        Next dw

        ' If no count differs, nothing is sent and mblnSaved stays False.
        If blnChanged Then

            mm.CheckInConn(mm, False)

            mm.Changed = True
            mm.UpdateExpansions = True

            res = CheckEditModule(mt, mm)

            If res Then
                col = New Collection
                mProg.GetConnectedToMod(mm, col)
                If col.Count > 0 Then
                    For Each m2 In col
                        ' Only modules whose CheckInConn returns True are marked changed and sent;
                        ' their results are not checked, so one failing neither stops the rest nor
                        ' clears mblnSaved.
                        If m2.CheckInConn(mm, False) Then

                            m2.Changed = True
                            res = CheckEditModule(mt, m2)

                        End If
                    Next m2
                End If
            Else
                ' On a failed send the module is reloaded and the dialog stays open.
                mm.LoadModule()
                Exit Sub
            End If

            mblnSaved = True

        End If

        Me.Hide()
    End Sub

    Private Sub frmExp_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        TxtConvert.UpdateTexts(Me)
    End Sub
End Class
