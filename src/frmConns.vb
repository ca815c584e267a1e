''' <summary>
''' Modal picker that lists the wire connections passed in a collection and returns the one the user
''' clicks. ShowWindow resets the result state, fills the list with one item per cWireData (each
''' item's Tag holds its object) and blocks while the form is shown modally. lv_Click stores the
''' clicked item's object and hides the form, which lets ShowWindow continue and return it. If the
''' form is left without a click, ShowWindow returns Nothing.
''' </summary>
Friend Class frmConns
    Inherits System.Windows.Forms.Form
    Private mblnSaved As Boolean
    Private mO As cWireData

    Public Function ShowWindow(ByRef col As Collection, ByRef owner_Renamed As System.Windows.Forms.Form) As cWireData

        mblnSaved = False
        mO = Nothing

        lv.Items.Clear()
        lv.Columns.Clear()

        lv.Columns.Add("", "Connected to", CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(lv.Width))))

        Dim li As ListViewItem
        Dim d As cWireData
        Dim s As String
        For Each d In col
            ' A zero ModID gets the "r3" image and text like "5 Name"; otherwise it gets "r4" and
            ' the ModID is joined with a colon, so blID 5, ModID 7 gives "5:7 Name".
            If d.ModID = 0 Then
                s = d.blID & " " & d.NameText
                li = lv.Items.Add(s, "r3")
                li.Tag = d
            Else
                s = d.blID & ":" & d.ModID & " " & d.NameText
                li = lv.Items.Add(s, "r4")
                li.Tag = d
            End If
        Next

        ' Modal show: the call returns only after lv_Click hides the form or the form is closed.
        Microsoft.VisualBasic.Compatibility.VB6.ShowForm(Me, 1, owner_Renamed)

        If mblnSaved Then
            ShowWindow = mO
        End If

    End Function
    Private Sub frmConns_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        On Error Resume Next
        lv.Left = 0
        lv.Top = 0
        lv.Height = Me.ClientRectangle.Height
        lv.Width = Me.ClientRectangle.Width
    End Sub
    Private Sub lv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lv.Click
        Dim li As ListViewItem
        li = lv.FocusedItem
        If li Is Nothing Then Exit Sub

        ' The selected object is kept here because ShowWindow reads it after the modal show
        ' returns.
        mO = li.Tag
        mblnSaved = True
        Me.Hide()

    End Sub
End Class
