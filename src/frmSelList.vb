' Shows a modal list of the files in tTempFileSave whose numbers are from 1 to 255, each with a
' description taken from the matching text entry, and lets the user pick one by double-clicking.
' ShowWindow clears mblnSaved, fills the list through UpdateList and shows the form modally. The
' double-click handler stores the chosen number in mPnr, sets mblnSaved and hides the form, which
' returns control to ShowWindow. Only when mblnSaved is set does ShowWindow copy mPnr back to the
' caller.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Class frmSelList
	Inherits System.Windows.Forms.Form
	
	Private mblnSaved As Boolean
	Private mPnr As Byte
	
	Public Sub AdjustColumnsLV(ByRef lv As System.Windows.Forms.ListView, ByRef f As System.Windows.Forms.Form)
		
		On Error Resume Next
		
		Dim i As Integer
		Dim lngWidth As Integer
		Dim intcol As Integer
		' The array holds Count + 1 entries so that columns can be indexed from 1 and slot 0 stays
		' unused.
		Dim colContainer(lv.Columns.Count()) As Single
		Dim itmTemp As System.Windows.Forms.ListViewItem
		Dim ch As System.Windows.Forms.ColumnHeader
		Dim g As System.Drawing.Graphics = f.CreateGraphics()
		
		i = 1
		For	Each ch In lv.Columns
			lngWidth = g.MeasureString(ch.Text, f.Font).Width()
			If lngWidth > colContainer(i) Then
				colContainer(i) = lngWidth
			End If
			i = i + 1
		Next ch
		
		' Each column's width becomes the widest text measured in it, whether header or item. The
		' first column reads the item text and every later column reads SubItems(intcol - 1).
		For	Each itmTemp In lv.Items
			lngWidth = g.MeasureString(itmTemp.Text, f.Font).Width()
			If lngWidth > colContainer(1) Then
				colContainer(1) = lngWidth
			End If
			
			For intcol = 2 To lv.Columns.Count()
				lngWidth = g.MeasureString(itmTemp.SubItems(intcol - 1).Text, f.Font).Width()
				If lngWidth > colContainer(intcol) Then
					colContainer(intcol) = lngWidth
				End If
			Next intcol
		Next itmTemp
		
		i = 1
		For	Each ch In lv.Columns
			' The width of "WWW" is added as padding, so a column whose widest text is 70 and
			' whose padding measures 30 gets a width of 100.
			ch.Width = colContainer(i) + g.MeasureString("WWW", f.Font).Width()
			i = i + 1
		Next ch
		g.Dispose()
		
	End Sub
	Public Function ShowWindow(ByRef oldPnr As Byte, ByRef owner_Renamed As Form) As Boolean
		
		mblnSaved = False
		Call UpdateList()
		Call Compatibility.VB6.ShowForm(Me, 1, owner_Renamed)
		ShowWindow = mblnSaved
		If mblnSaved Then
			oldPnr = mPnr
		End If
		
	End Function
	Private Sub UpdateList()
		
		On Error Resume Next
		
		Dim lngCount As Integer
		Dim colCText As New Collection
		Dim cTFI As cText
		Dim i As Integer
		Dim strFileNr As String
		Dim itmX As System.Windows.Forms.ListViewItem
		Dim strDescription As String
		
		lngCount = tTempFileSave.Texts.Nr
		
		For i = 1 To lngCount
			' Only text entries whose key has no underscore are collected, keyed by that key, so
			' the file loop below can look them up as "R" plus the number.
			If InStr(1, tTempFileSave.Texts.Text(i).Key, "_") = 0 Then
				cTFI = Nothing
				cTFI = New cText
				cTFI.Text = tTempFileSave.Texts.Text(i).Text
				cTFI.RefName = tTempFileSave.Texts.Text(i).Key
				colCText.Add(cTFI, cTFI.RefName)
			End If
		Next 
		lv.Items.Clear()
		lv.Sort()
		lngCount = tTempFileSave.Files.Nr
		
		For i = 1 To lngCount
			If tTempFileSave.Files.FileData(i).FileNr >= 1 And tTempFileSave.Files.FileData(i).FileNr <= 255 Then
				' For example, FileNr 7 gives the item name "R7", the display text "007" and the
				' description stored under key "R7". If no text entry has that key, the
				' description is empty.
				strFileNr = "R" & tTempFileSave.Files.FileData(i).FileNr
				strDescription = ""
				cTFI = Nothing
				If colCText.Contains(strFileNr) Then
					cTFI = colCText.Item(strFileNr)
				End If
				If Not cTFI Is Nothing Then
					strDescription = cTFI.Text
				End If
				itmX = lv.Items.Add(strFileNr, Compatibility.VB6.Format(tTempFileSave.Files.FileData(i).FileNr, "000"), "r5")
				' The description goes in the second column. An existing subitem is overwritten,
				' and otherwise one is inserted.
				If itmX.SubItems.Count > 1 Then
					itmX.SubItems.Item(1).Text = strDescription
				Else
					itmX.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, strDescription))
				End If
			End If
		Next 
		Call AdjustColumnsLV(lv, Me)
	End Sub
	
	Private Sub lv_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lv.DoubleClick
		
		On Error Resume Next
		
		Dim itmX As System.Windows.Forms.ListViewItem
		Dim childPnr As String
		
		itmX = lv.FocusedItem
		If itmX Is Nothing Then
			Exit Sub
		End If
		
		childPnr = itmX.Name
		' The leading "R" is dropped from the item name, so "R7" becomes the byte 7.
		childPnr = Mid(itmX.Name, 2)
		mPnr = CByte(childPnr)
		mblnSaved = True
		Me.Hide()
	End Sub
	
	
	Private Sub frmSelList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Call TxtConvert.UpdateTexts(Me)
	End Sub
End Class
