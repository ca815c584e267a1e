' Lays out documentation pages for one block and keeps its page list in step with a module's
' Modules collection. CreateFirstDoc numbers the block page and each page in Pages from a counter
' it shares with the caller, and appends page records to a string. UpdatePages drops page entries
' whose module is gone and removes empty pages. It then places unplaced modules on new pages and
' renumbers Index.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class cBlockFD
	
    Public ProgID As Integer
    Public BlockID As Integer

	
    Public RefBlock As cModule
	
	Public Pages As Collection

    Public PageNr As Integer
    Public Description As String
    ''' <summary>
    ''' PageCounter is passed by reference so numbering runs on across calls. For example, 4 on
    ''' entry gives this block 5 and two pages 6 and 7, and the caller gets back 7.
    ''' </summary>
    Public Sub CreateFirstDoc(ByRef strPages As String, ByRef PageCounter As Integer, cu As cUnit)

      Dim p As cPage, p2 As cModFD

      On Error Resume Next

      PageCounter = PageCounter + 1
      PageNr = PageCounter

      ' The block's own page is written first, by RefBlock, ahead of the pages held in Pages.
      strPages = strPages & "PA" & CR
      RefBlock.CreateFirstDocPage(strPages, cu)

      For Each p In Pages

         PageCounter = PageCounter + 1
         p.PageNr = PageCounter
         strPages = strPages & "PA" & CR
         If p.Description <> "" Then
            strPages = strPages & "FU " & p.Description & CR
         End If

         ' Each entry on the page writes its own text through the module it refers to.
         For Each p2 In p.Objs
            p2.RefMod.CreateFirstDocPage(strPages, cu)
         Next p2

      Next p

   End Sub

   ''' <summary>
   ''' Entries in c.Objs and o.Modules are both keyed "ma" plus ModID. The Page field of each module
   ''' in o decides whether it still needs placing, so existing pages are refreshed before any new
   ''' page is made.
   ''' </summary>
   Public Sub UpdatePages(ByRef o As cModule)
      Dim col As Collection, c As cPage, o2 As cModFD
      Dim ro As cModule, i As Integer, nr As Integer, ii As Integer

      On Error Resume Next

      col = New Collection

      For Each c In Pages
         Dim colCut As Collection = New Collection

         For Each o2 In c.Objs
            ro = Nothing
            ' Entries with no matching module in o are gathered for removal. Matching ones are
            ' linked both ways: the module to this page and the entry to the module.
            If o.Modules.Contains("ma" & CStr(o2.ModID)) Then
               ro = o.Modules("ma" & CStr(o2.ModID))
            End If
            If ro Is Nothing Then
               colCut.Add(o2)
            Else
               ro.Page = Nothing
               ro.Page = c
               o2.RefMod = Nothing
               o2.RefMod = ro
            End If
         Next o2

         ' Removal waits for a second pass so that c.Objs is not changed while it is being
         ' enumerated.
         For Each o2 In colCut
            c.Objs.Remove("ma" & CStr(o2.ModID))
         Next
      Next c

      ' The loop runs backwards so removing page i does not shift the positions still to be
      ' checked.
      For i = Pages.Count To 1 Step -1
         c = Nothing
         c = Pages(i)
         If c.Objs.Count = 0 Then
            Pages.Remove(i)
         End If
      Next i


      ' Starting at 8 makes the first unplaced module open a new page, and each new page then
      ' takes eight modules. For example, 11 unplaced modules give one page of 8 and one of 3.
      ' Existing pages are never topped up.
      nr = 8
      c = Nothing
      For Each ro In o.Modules
         If ro.Page Is Nothing Then

            nr = nr + 1
            If nr > 8 Then
               'UPGRADE_NOTE: Object c may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
               c = Nothing
               c = New cPage
               Pages.Add(c)
               c.BlockID = ro.BlockID
               c.PageType = ePageType.ptBlock
               nr = 1
            End If

            o2 = Nothing
            o2 = New cModFD
            o2.ModID = ro.ModID
            o2.RefMod = ro
            c.Objs.Add(o2, "ma" & CStr(o2.ModID))
            ro.Page = c

         End If

      Next ro

      ' Index is renumbered 1 to Count in collection order, after the removals and additions
      ' above.
      For Each c In Pages
         ii += 1
         c.Index = ii
      Next

   End Sub

	
	Private Sub Class_Initialize_Renamed()
		Pages = New Collection
	End Sub
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
	
	
	Private Sub Class_Terminate_Renamed()
        'UPGRADE_NOTE: Object RefBlock may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        RefBlock = Nothing
        'UPGRADE_NOTE: Object Pages may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        Pages = Nothing
    End Sub
	Protected Overrides Sub Finalize()
		Class_Terminate_Renamed()
		MyBase.Finalize()
	End Sub
End Class
