' Helpers for the main form: measuring text width in the form's font, resetting the tree view and
' dropping the telnet link, reporting the upper-cased type of the focused list item's tag, and
' reading the numeric suffix of an underscore-separated key.
Option Compare Text

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private WithEvents t As TelnetConnection 'Telnet Class,


    ''' <summary>
    ''' Measures the string in the form's font and rounds the Single width to Integer.
    ''' </summary>
    Default ReadOnly Property TextWidth(ByVal sString As String) As Integer
        Get
            Using g As System.Drawing.Graphics = CreateGraphics()
                TextWidth = g.MeasureString(sString, Font).Width
            End Using
        End Get
    End Property


    Private Sub ConvProjFirstDOC()

    End Sub

    Private Function DRUnit() As Boolean

        ' Errors are skipped, so UpdateTree still runs if clearing or Disconnect fails; the result
        ' is always False.
        On Error Resume Next
        tv.Nodes(0).Nodes.Clear()
        tv.SelectedNode = tv.Nodes(0)

        t.Disconnect()

        UpdateTree()

    End Function

    Private Function GetObjectName() As String

        On Error Resume Next

        Dim strObjectName As String = ""

        Dim li As ListViewItem
        li = lv.FocusedItem

        If li Is Nothing Then
            Return strObjectName
        End If

        If li.Tag Is Nothing Then
            Return strObjectName
        End If

        ' For example, a tag of type ListViewItem yields "LISTVIEWITEM"; no focused item or tag
        ' yields "".
        strObjectName = UCase(li.Tag.GetType.Name)

        Return strObjectName

    End Function

    Private Function GetObjectName2(ByRef lo As Object) As String

        On Error Resume Next

        Dim strObjectName As String = ""

        Dim li As ListViewItem
        li = lv.FocusedItem

        If li Is Nothing Then
            Return strObjectName
        End If

        If Not IsReference(li.Tag) Then
            Return strObjectName
        End If


        Dim lo2 As Object
        lo2 = li.Tag

        strObjectName = UCase(TypeName(lo2))

        ' lo is ByRef, so the caller receives the tag object itself.
        lo = Nothing
        lo = lo2

        Return strObjectName

    End Function

    Private Function GetPacNrFromKey(ByVal sKey As String) As Integer
        On Error Resume Next
        Dim ss
        ss = Split(sKey, "_")
        ' "PAC_3_12" yields 12; a non-numeric last segment fails conversion and, with errors
        ' skipped, leaves 0.
        GetPacNrFromKey = ss(UBound(ss))
    End Function


End Class
