' Fills the form's list control with a detail table for the selected tree node: per-program
' memory, CPU loads, local database size, Modbus TCP settings or queries, Uconf entries, system
' messages, or the node's children. Each Update routine works in the same order: switch to Details
' view, clear columns and items, add headers, in most cases call ExecuteCommand and leave on a
' nonzero result, then add rows from module-level state (MCMEM, MCCPU, CurrentUnit, mtcp_set,
' SysMessages) and finish with AdjustColumnsLV. Because headers are added before the command runs,
' a failed command leaves a table with headers only. Every routine runs under On Error Resume
' Next, so a failing statement is skipped instead of aborting the refresh. Only UpdateListNodes
' reads its nd argument.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds source, code and data rows for each program slot from 1 to 255 whose MCMEM.PCSize entry
    ''' reports Exists. Used and total sizes are divided by 1024 and labelled kB. No command is
    ''' issued here, so the rows show whatever MCMEM holds at the time of the call.
    ''' </summary>
    Private Sub UpdateMemProg(ByRef nd As TreeNode)

        Dim r As Integer

        On Error Resume Next

        lv.View = View.Details

        lv.Columns.Clear()
        lv.Items.Clear()
        lv.Columns.Add("Description")
        lv.Columns.Add("Used memory")
        lv.Columns.Add("Total memory")
        lv.Columns.Add("Percent used")
        lv.Columns(1).TextAlign = HorizontalAlignment.Right
        lv.Columns(2).TextAlign = HorizontalAlignment.Right
        lv.Columns(3).TextAlign = HorizontalAlignment.Right


        For r = 1 To 255

            If MCMEM.PCSize(r).Exists Then

                Dim itm As ListViewItem = Nothing
                ' Slot 7 gives "Program  007 source", because the "000" format pads the number to
                ' three digits.
                itm = lv.Items.Add("Program  " & VB6.Format(r, "000") & " source", "r5")
                ' A freshly added item holds one subitem, its own text, so Count is 1 and the
                ' Insert branch runs. The Text branch only applies to an item that already has
                ' more subitems.
                If itm.SubItems.Count > 1 Then
                    ' Example: Used = 3584 gives 3584 / 1024 = 3.5, which is shown as "3.5 kB".
                    itm.SubItems(1).Text = VB6.Format(MCMEM.PCSize(r).Source.Used / 1024.0#, "0.0") & " kB"
                Else
                    itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.PCSize(r).Source.Used / 1024.0#, "0.0") & " kB"))
                End If

                If itm.SubItems.Count > 2 Then
                    itm.SubItems(2).Text = VB6.Format(MCMEM.PCSize(r).Source.Tot / 1024.0#, "0.0") & " kB"
                Else
                    itm.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.PCSize(r).Source.Tot / 1024.0#, "0.0") & " kB"))
                End If

                ' Clearing itm before each Add matters under On Error Resume Next. If Add fails,
                ' itm stays Nothing and the following subitem lines error and are skipped. Without
                ' the reset they would overwrite the previous row's values.
                itm = Nothing
                itm = lv.Items.Add("Program  " & VB6.Format(r, "000") & " code", "r5")
                If itm.SubItems.Count > 1 Then
                    itm.SubItems(1).Text = VB6.Format(MCMEM.PCSize(r).code.Used / 1024.0#, "0.0") & " kB"
                Else
                    itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.PCSize(r).code.Used / 1024.0#, "0.0") & " kB"))
                End If
                If itm.SubItems.Count > 2 Then
                    itm.SubItems(2).Text = VB6.Format(MCMEM.PCSize(r).code.Tot / 1024.0#, "0.0") & " kB"
                Else
                    itm.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.PCSize(r).code.Tot / 1024.0#, "0.0") & " kB"))
                End If

                itm = Nothing
                itm = lv.Items.Add("Program  " & VB6.Format(r, "000") & " data", "r5")
                If itm.SubItems.Count > 1 Then
                    itm.SubItems(1).Text = VB6.Format(MCMEM.PCSize(r).Data.Used / 1024.0#, "0.0") & " kB"
                Else
                    itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.PCSize(r).Data.Used / 1024.0#, "0.0") & " kB"))
                End If
                If itm.SubItems.Count > 2 Then
                    itm.SubItems(2).Text = VB6.Format(MCMEM.PCSize(r).Data.Tot / 1024.0#, "0.0") & " kB"
                Else
                    itm.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.PCSize(r).Data.Tot / 1024.0#, "0.0") & " kB"))
                End If

            End If

        Next r

        AdjustColumnsLV(lv, Me)

    End Sub

    ''' <summary>
    ''' Shows CPU load rows in a fixed order. First come free capacity and system load, then one
    ''' "Application level" row for each existing MCCPU.Pri slot from 1 to 255, with the slot number
    ''' as ID. Last comes one row for each existing task from 0 to 255 that has a description.
    ''' </summary>
    Private Sub UpdateCPU(ByRef nd As TreeNode)

        Dim r As Integer
        Dim itm As ListViewItem

        On Error Resume Next

        lv.View = View.Details

        lv.Columns.Clear()
        lv.Items.Clear()
        lv.Columns.Add("Description")
        lv.Columns.Add("ID")
        lv.Columns.Add(" %")
        lv.Columns(2).TextAlign = HorizontalAlignment.Right

        ' A nonzero result ends the method with headers only. MCCPU.Exists is checked only after
        ' the call.
        r = ExecuteCommand(42, t, Me)
        If r <> 0 Then Exit Sub


        If MCCPU.Exists = False Then
            Exit Sub
        End If

        ' Task 14 is the fallback source for free capacity. When FreeCapacityExist is set,
        ' FreeCapLoad is shown; otherwise Task(14).Load is used. If neither exists, no row is
        ' added.
        If MCCPU.Task(14).Exists Or MCCPU.FreeCapacityExist Then

            itm = Nothing
            itm = lv.Items.Add("_Free capacity", "r5")
            ' The empty ID subitem keeps the load in the " %" column. These rows use SubItems.Add,
            ' which appends in order, instead of the Count/Insert pattern.
            itm.SubItems.Add("")
            If MCCPU.FreeCapacityExist Then
                itm.SubItems.Add(VB6.Format(MCCPU.FreeCapLoad, "0.0") & " %")
            Else
                itm.SubItems.Add(VB6.Format(MCCPU.Task(14).Load, "0.0") & " %")
            End If

        End If

        If MCCPU.SystemExists Then

            itm = Nothing
            itm = lv.Items.Add("_System load", "r5")
            itm.SubItems.Add("")
            itm.SubItems.Add(VB6.Format(MCCPU.SystemLoad, "0.0") & " %")

        End If

        For r = 1 To 255

            If MCCPU.Pri(r).Exists Then

                itm = Nothing
                itm = lv.Items.Add("Application level", "r5")
                ' Option Strict Off lets the integer slot number become subitem text, so slot 12
                ' shows "12".
                itm.SubItems.Add(r)
                itm.SubItems.Add(VB6.Format(MCCPU.Pri(r).Load, "0.0") & " %")

            End If

        Next r

        For r = 0 To 255

            If MCCPU.Task(r).Exists Then

                ' Existing tasks whose description is empty get no row.
                If MCCPU.Task(r).Description <> "" Then

                    itm = Nothing
                    itm = lv.Items.Add(MCCPU.Task(r).Description, "r5")
                    itm.SubItems.Add(MCCPU.Task(r).TaskID)
                    itm.SubItems.Add(VB6.Format(MCCPU.Task(r).Load, "0.0") & " %")

                End If

            End If

        Next r


        AdjustColumnsLV(lv, Me)

    End Sub

    ''' <summary>
    ''' After ExecuteCommand succeeds, shows a single row with CurrentUnit.LocalMemSize in
    ''' kilobytes. A nonzero result leaves only the headers.
    ''' </summary>
    Private Sub UpdateDatabaseMem(ByRef nd As TreeNode)

        Dim r As Integer
        Dim ob As cDatabaseMem
        Dim itm As ListViewItem

        On Error Resume Next
        lv.View = View.Details

        lv.Columns.Clear()
        lv.Items.Clear()
        lv.Columns.Add("Description")
        lv.Columns.Add("Size")
        lv.Columns(1).TextAlign = HorizontalAlignment.Right

        r = ExecuteCommand(24, t, Me, 1539)
        If r <> 0 Then Exit Sub

        ' The size is copied into a new cDatabaseMem that is set as the row's Tag, so the row
        ' carries the value as an object and not only as formatted text.
        ob = New cDatabaseMem
        ob.Size_Renamed = CurrentUnit.LocalMemSize
        itm = Nothing
        itm = lv.Items.Add("Local database size", "r5")
        If itm.SubItems.Count > 1 Then
            itm.SubItems(1).Text = VB6.Format(ob.Size_Renamed / 1024.0#, "0.0") & " kB"
        Else
            itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(ob.Size_Renamed / 1024.0#, "0.0") & " kB"))
        End If
        itm.Tag = ob

        AdjustColumnsLV(lv, Me)

    End Sub


    ''' <summary>
    ''' An sType of "a5" builds a settings view of mtcp_set flags and timings; any other value
    ''' builds a 50-row query table. One cMTCP is created per call, with sType 0 for settings or 1
    ''' for queries. That same instance is set as Tag on every row.
    ''' </summary>
    Private Sub UpdateModbusTCP(ByRef nd As TreeNode, ByVal sType As String)

        Dim r As Integer
        Dim itm As ListViewItem
        Dim i As Integer
        Dim ob As cMTCP
        Dim sfunc As String

        On Error Resume Next

        ' Under Option Compare Text this comparison ignores case, so "A5" also selects the
        ' settings view.
        If sType = "a5" Then
            ob = New cMTCP
            ob.sType = 0
            lv.View = View.Details
            lv.Columns.Clear()
            lv.Items.Clear()
            lv.Columns.Add("Description")
            lv.Columns.Add("Value")
            lv.Columns(1).TextAlign = HorizontalAlignment.Right
        Else
            ob = New cMTCP
            ob.sType = 1
            lv.View = View.Details
            lv.Columns.Clear()
            lv.Items.Clear()
            lv.Columns.Add("Query number")
            lv.Columns.Add("Host")
            lv.Columns.Add("Func. code")
            lv.Columns.Add("Address")
            lv.Columns.Add("Nr. of data")
            lv.Columns.Add("Pac number")
            lv.Columns.Add("Signal number")
            ' Three things depend on GetModBusVersion() > 0: the Protocol type column, the
            ' column-7 subitems and the two UDP settings rows. These tests must agree for rows and
            ' headers to stay aligned.
            If GetModBusVersion() > 0 Then
                lv.Columns.Add("Protocol type")
            End If
            lv.Columns(2).TextAlign = HorizontalAlignment.Left
        End If


        ' The headers of the chosen view are already in place, so a nonzero result leaves an empty
        ' table with those headers.
        r = ExecuteCommand(24, t, Me, 1632)
        If r <> 0 Then Exit Sub

        If sType = "a5" Then

            itm = Nothing
            itm = lv.Items.Add("Enable master", "r5")

            If itm.SubItems.Count > 1 Then
                ' IIf evaluates both of its branches, which does no harm here because they are
                ' constant strings.
                itm.SubItems(1).Text = IIf(mtcp_set.enable_master, "yes", "no")
            Else
                itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, IIf(mtcp_set.enable_master, "yes", "no")))
            End If
            itm.Tag = ob

            itm = Nothing
            itm = lv.Items.Add("Enable slave", "r5")

            If itm.SubItems.Count > 1 Then
                itm.SubItems(1).Text = IIf(mtcp_set.enable_slave, "yes", "no")
            Else
                itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, IIf(mtcp_set.enable_slave, "yes", "no")))
            End If
            itm.Tag = ob

            itm = Nothing
            itm = lv.Items.Add("Query time [ms]", "r5")
            itm.Tag = ob
            If itm.SubItems.Count > 1 Then
                ' Option Strict Off lets this value be assigned to Text without an explicit
                ' conversion.
                itm.SubItems(1).Text = mtcp_set.time
            Else
                itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, mtcp_set.time))
            End If
            If GetModBusVersion() > 0 Then
                itm = Nothing
                itm = lv.Items.Add("Query time UDP [multiple of base time]", "r5")
                itm.Tag = ob
                If itm.SubItems.Count > 1 Then
                    itm.SubItems(1).Text = mtcp_set.queryTimeUDP
                Else
                    itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, mtcp_set.queryTimeUDP))
                End If

                itm = Nothing
                itm = lv.Items.Add("Timeout time UDP [multiple of base time]", "r5")
                itm.Tag = ob
                If itm.SubItems.Count > 1 Then
                    itm.SubItems(1).Text = mtcp_set.TimeOutTimeUDP
                Else
                    itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, mtcp_set.TimeOutTimeUDP))
                End If

            End If

        Else

            ' Rows are numbered from 1 to 50 for display, but Entry is read zero-based. Row 1
            ' shows Entry(0), is keyed "R1" and is labelled "Query 001".
            For i = 1 To 50

                itm = Nothing
                itm = lv.Items.Add("R" & i, "Query " & VB6.Format(i, "000"), "r5")
                If itm.SubItems.Count > 1 Then
                    itm.SubItems(1).Text = mtcp_set.Entry(i - 1).Host
                Else
                    itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, mtcp_set.Entry(i - 1).Host))
                End If

                ' GetTabText turns the stored function code into the text placed in the
                ' left-aligned Func. code column.
                sfunc = GetTabText(5, 1, mtcp_set.Entry(i - 1).func)

                If itm.SubItems.Count > 2 Then
                    itm.SubItems(2).Text = sfunc
                Else
                    itm.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, sfunc))
                End If
                If itm.SubItems.Count > 3 Then
                    itm.SubItems(3).Text = mtcp_set.Entry(i - 1).Address
                Else
                    itm.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, mtcp_set.Entry(i - 1).Address))
                End If
                If itm.SubItems.Count > 4 Then
                    itm.SubItems(4).Text = mtcp_set.Entry(i - 1).Nr
                Else
                    itm.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, mtcp_set.Entry(i - 1).Nr))
                End If

                If itm.SubItems.Count > 5 Then
                    itm.SubItems(5).Text = mtcp_set.Entry(i - 1).PacNr
                Else
                    itm.SubItems.Insert(5, New ListViewItem.ListViewSubItem(Nothing, mtcp_set.Entry(i - 1).PacNr))
                End If

                If itm.SubItems.Count > 6 Then
                    itm.SubItems(6).Text = mtcp_set.Entry(i - 1).SigNr
                Else
                    itm.SubItems.Insert(6, New ListViewItem.ListViewSubItem(Nothing, mtcp_set.Entry(i - 1).SigNr))
                End If

                ' GetModBusVersion is called again for every row, so it has to give the same
                ' answer as when the headers were built. Otherwise a column 7 would appear without
                ' a header, or the header would have no values.
                If GetModBusVersion() > 0 Then
                    If itm.SubItems.Count > 7 Then
                        itm.SubItems(7).Text = Get_MTCP_PROT_TEXT(mtcp_set.Entry((i - 1)).ID)
                    Else
                        itm.SubItems.Insert(7, New ListViewItem.ListViewSubItem(Nothing, Get_MTCP_PROT_TEXT(mtcp_set.Entry((i - 1)).ID)))
                    End If
                End If

                itm.Tag = ob

            Next i

        End If

        AdjustColumnsLV(lv, Me)


    End Sub

    ''' <summary>
    ''' After ExecuteCommand succeeds, adds one row for each cUconfData in
    ''' CurrentUnit.oUconf.colConf, in collection order. Each row shows the enabled state, IP
    ''' address and port, and the entry itself is kept as Tag.
    ''' </summary>
    Private Sub UpdateUconf(ByRef nd As TreeNode)

        Dim r As Integer
        Dim itm As ListViewItem
        Dim ob As cUconfData

        On Error Resume Next

        lv.View = View.Details

        lv.Columns.Clear()
        lv.Items.Clear()

        lv.Columns.Add("Nr")
        lv.Columns.Add("Enabled")
        lv.Columns.Add("IP Address")
        lv.Columns.Add("Port number")

        r = ExecuteCommand(24, t, Me, 1633)
        If r <> 0 Then Exit Sub

        For Each ob In CurrentUnit.oUconf.colConf

            itm = Nothing
            ' Key and text both come from Nr: Nr 3 gives key "R3" and text "03".
            itm = lv.Items.Add("R" & ob.Nr, VB6.Format(ob.Nr, "00"), "r5")
            If itm.SubItems.Count > 1 Then
                itm.SubItems(1).Text = IIf(ob.Enabled, "Yes", "No")
            Else
                itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, IIf(ob.Enabled, "Yes", "No")))
            End If

            If itm.SubItems.Count > 2 Then
                itm.SubItems(2).Text = ob.IPAddress
            Else
                itm.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, ob.IPAddress))
            End If

            If itm.SubItems.Count > 3 Then
                itm.SubItems(3).Text = ob.PortNr
            Else
                itm.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, ob.PortNr))
            End If
            itm.Tag = ob

        Next

        AdjustColumnsLV(lv, Me)


    End Sub


    ''' <summary>
    ''' Resets SysMessages, then calls ExecuteCommand(44) repeatedly until it returns nonzero or
    ''' SysMessages.Finished is set. The collected messages are then listed next to their
    ''' ErrorGroup.
    ''' </summary>
    Private Sub UpdateMess(ByRef nd As TreeNode)

        Dim itm As ListViewItem
        Dim i, r, k As Integer
        Dim bDone As Boolean

        On Error Resume Next

        lv.View = View.Details

        lv.Columns.Clear()
        lv.Items.Clear()

        lv.Columns.Add("Description")
        lv.Columns.Add("Message info")

        SysMessages.nr = 0
        SysMessages.Finished = False
        ' Redimensioning to index 0 leaves slot 0 unused, because the display loop reads only
        ' indices 1 to nr.
        ReDim SysMessages.Mess(0)

        ' messages
        bDone = True
        ' k counts calls since the last prompt. Calls 1 to 9 continue silently. After the 10th
        ' call, if neither stop condition has been hit, the user is asked whether to continue. OK
        ' resets k to 0 for ten more calls, and Cancel stops with what has been gathered so far.
        k = 0
        Do While bDone
            k = k + 1
            r = ExecuteCommand(44, t, Me)
            If r <> 0 Then bDone = False
            If SysMessages.Finished Then bDone = False
            If bDone Then
                If k < 10 Then
                Else
                    If MsgBox("More messages exist. Continue ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
                        k = 0
                    Else : bDone = False
                    End If
                End If
            End If
        Loop


        ' Listing runs from nr down to 1, so the last-stored message appears first. With nr = 0
        ' the loop body never runs and the table stays empty.
        For i = SysMessages.nr To 1 Step -1

            itm = Nothing
            itm = lv.Items.Add(SysMessages.Mess(i), "r5")
            If itm.SubItems.Count > 1 Then
                itm.SubItems(1).Text = SysMessages.ErrorGroup(i)
            Else
                itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, SysMessages.ErrorGroup(i)))
            End If

        Next


        AdjustColumnsLV(lv, Me)

    End Sub


    ''' <summary>
    ''' Lists each direct child of nd as a row. Its key, text and image come from the child's Name,
    ''' Text and ImageKey, and the TreeNode itself is kept in Tag. Deeper descendants are not
    ''' listed.
    ''' </summary>
    Private Sub UpdateListNodes(ByRef nd As TreeNode)

        Dim ndd As TreeNode
        Dim itm As ListViewItem

        On Error Resume Next

        lv.Items.Clear()
        lv.Columns.Clear()
        lv.View = View.Details

        lv.Columns.Add("Name   ")

        For Each ndd In nd.Nodes

            itm = Nothing
            itm = lv.Items.Add(ndd.Name, ndd.Text, ndd.ImageKey)
            itm.Tag = ndd

        Next


        AdjustColumnsLV(lv, Me)

    End Sub


    Private Sub CollapseNodes(ByRef nd As TreeNode)


    End Sub


End Class
