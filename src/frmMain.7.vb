' Fills the form's shared list view `lv` with status tables for memory, Siox values, passwords,
' system date and saved backups, and rebuilds the recent-project entries in the `lp` control
' array. Most update methods follow one order: clear and set up columns, call `ExecuteCommand`
' with a command number and the connection `t`, stop on any nonzero result, then read the data now
' held in `CurrentUnit`, `MCMEM` or `GlobalFileSave`, and finally call `AdjustColumnsLV`. A failed
' command therefore leaves only the column headers showing, and `On Error Resume Next` in every
' method lets a failing statement be skipped rather than abort the refresh.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms.DataVisualization
Imports FastColoredTextBoxNS

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the recent-project entries from `LastProjects`. Extra loaded entries are unloaded
    ''' from the highest index down, which keeps element 0, the entry that is never unloaded. Slot i
    ''' of `LastProject` goes to entry i-1, so slots 1 and 2 filled give entries 0 and 1 with texts
    ''' such as "1 &lt;path&gt;" and "2 &lt;path&gt;".
    ''' </summary>
    Public Sub UpdateLastPaths()
        On Error Resume Next
        Dim i As Integer
        For i = lp.UBound() To 1 Step -1
            lp.Unload(i)
        Next
        ' A single space keeps entry 0 labelled even when the first slot is empty.
        lp.Item(0).Text = " "
        For i = 1 To 10
            If LastProjects.LastProject(i).sPath <> "" Then
                ' Entry 0 already exists, so only later entries are loaded and made visible here.
                If i > 1 Then
                    lp.Load(i - 1)
                    lp.Item(i - 1).Visible = True
                End If
                lp.Item(i - 1).Text = i & " " & LastProjects.LastProject(i).sPath
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows usage for five memory areas reported by command 41, then rebuilds the tree node's
    ''' children to one "Memory program" node.
    ''' </summary>
    Private Sub UpdateMem(ByRef nd As TreeNode)
        On Error Resume Next
        lv.View() = View.Details
        lv.Columns.Clear()
        lv.Items.Clear()
        ' Column 0 is each item's own text; the three added columns map to subitems 1 to 3.
        lv.Columns.Add("Description")
        lv.Columns.Add("Used memory")
        lv.Columns.Add("Total memory")
        lv.Columns.Add("Percent used")
        lv.Columns.Item(1).TextAlign = HorizontalAlignment.Right
        lv.Columns.Item(2).TextAlign = HorizontalAlignment.Right
        lv.Columns.Item(3).TextAlign = HorizontalAlignment.Right
        Dim retval As Integer, lvit As ListViewItem
        retval = ExecuteCommand(41, t, Me, 0)
        If retval <> 0 Then
            Exit Sub
        End If
        lvit = Nothing
        lvit = lv.Items.Add("Global database memory", "r5")
        ' A newly added item has only one subitem (its text), so the Insert branch is what
        ' normally runs; the same Count test guards every column below.
        If lvit.SubItems.Count > 1 Then
            ' Bytes are shown in kB with one decimal, for example 20480 gives "20.0 kB".
            lvit.SubItems.Item(1).Text = VB6.Format(MCMEM.GlobalMem.Used / 1024, "0.0") & " kB"
        Else
            lvit.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.GlobalMem.Used / 1024, "0.0") & " kB"))
        End If
        If lvit.SubItems.Count > 2 Then
            lvit.SubItems.Item(2).Text = VB6.Format(MCMEM.GlobalMem.Tot / 1024, "0.0") & " kB"
        Else
            lvit.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.GlobalMem.Tot / 1024, "0.0") & " kB"))
        End If
        If lvit.SubItems.Count > 3 Then
            ' Percentage is Used / Tot * 100, for example 5120 of 20480 gives "25.0 %".
            lvit.SubItems.Item(3).Text = VB6.Format(MCMEM.GlobalMem.Used / MCMEM.GlobalMem.Tot * 100, "0.0") & " %"
        Else
            lvit.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.GlobalMem.Used / MCMEM.GlobalMem.Tot * 100, "0.0") & " %"))
        End If
        lvit = Nothing
        lvit = lv.Items.Add("Battery database memory", "r5")
        If lvit.SubItems.Count > 1 Then
            lvit.SubItems.Item(1).Text = VB6.Format(MCMEM.Battery.Used / 1024, "0.0") & " kB"
        Else
            lvit.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.Battery.Used / 1024, "0.0") & " kB"))
        End If
        If lvit.SubItems.Count > 2 Then
            lvit.SubItems.Item(2).Text = VB6.Format(MCMEM.Battery.Tot / 1024, "0.0") & " kB"
        Else
            lvit.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.Battery.Tot / 1024, "0.0") & " kB"))
        End If
        If lvit.SubItems.Count > 3 Then
            lvit.SubItems.Item(3).Text = VB6.Format(MCMEM.Battery.Used / MCMEM.Battery.Tot * 100, "0.0") & " %"
        Else
            lvit.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.Battery.Used / MCMEM.Battery.Tot * 100, "0.0") & " %"))
        End If
        lvit = Nothing
        lvit = lv.Items.Add("Local database memory", "r5")
        If lvit.SubItems.Count > 1 Then
            lvit.SubItems.Item(1).Text = VB6.Format(MCMEM.LocalComm.Used / 1024, "0.0") & " kB"
        Else
            lvit.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.LocalComm.Used / 1024, "0.0") & " kB"))
        End If
        If lvit.SubItems.Count > 2 Then
            lvit.SubItems.Item(2).Text = VB6.Format(MCMEM.LocalComm.Tot / 1024, "0.0") & " kB"
        Else
            lvit.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.LocalComm.Tot / 1024, "0.0") & " kB"))
        End If
        If lvit.SubItems.Count > 3 Then
            lvit.SubItems.Item(3).Text = VB6.Format(MCMEM.LocalComm.Used / MCMEM.LocalComm.Tot * 100, "0.0") & " %"
        Else
            lvit.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.LocalComm.Used / MCMEM.LocalComm.Tot * 100, "0.0") & " %"))
        End If
        lvit = Nothing
        ' For this row and the RWM row, the first column shows Tot - Used rather than Used, and
        ' the percentage is built from the same difference: Tot 102400 and Used 30720 show "70.0
        ' kB" and "70.0 %".
        lvit = lv.Items.Add("Total source memory", "r5")
        If lvit.SubItems.Count > 1 Then
            lvit.SubItems.Item(1).Text = VB6.Format((MCMEM.FreeSource.Tot - MCMEM.FreeSource.Used) / 1024, "0.0") & " kB"
        Else
            lvit.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, VB6.Format((MCMEM.FreeSource.Tot - MCMEM.FreeSource.Used) / 1024, "0.0") & " kB"))
        End If
        If lvit.SubItems.Count > 2 Then
            lvit.SubItems.Item(2).Text = VB6.Format(MCMEM.FreeSource.Tot / 1024, "0.0") & " kB"
        Else
            lvit.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.FreeSource.Tot / 1024, "0.0") & " kB"))
        End If
        If lvit.SubItems.Count > 3 Then
            lvit.SubItems.Item(3).Text = VB6.Format((MCMEM.FreeSource.Tot - MCMEM.FreeSource.Used) / MCMEM.FreeSource.Tot * 100, "0.0") & " %"
        Else
            lvit.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, VB6.Format((MCMEM.FreeSource.Tot - MCMEM.FreeSource.Used) / MCMEM.FreeSource.Tot * 100, "0.0") & " %"))
        End If

        lvit = Nothing
        lvit = lv.Items.Add("Total RWM memory", "r5")
        If lvit.SubItems.Count > 1 Then
            lvit.SubItems.Item(1).Text = VB6.Format((MCMEM.FreeRWM.Tot - MCMEM.FreeRWM.Used) / 1024, "0.0") & " kB"
        Else
            lvit.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, VB6.Format((MCMEM.FreeRWM.Tot - MCMEM.FreeRWM.Used) / 1024, "0.0") & " kB"))
        End If
        If lvit.SubItems.Count > 2 Then
            lvit.SubItems.Item(2).Text = VB6.Format(MCMEM.FreeRWM.Tot / 1024, "0.0") & " kB"
        Else
            lvit.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(MCMEM.FreeRWM.Tot / 1024, "0.0") & " kB"))
        End If
        If lvit.SubItems.Count > 3 Then
            lvit.SubItems.Item(3).Text = VB6.Format((MCMEM.FreeRWM.Tot - MCMEM.FreeRWM.Used) / MCMEM.FreeRWM.Tot * 100, "0.0") & " %"
        Else
            lvit.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, VB6.Format((MCMEM.FreeRWM.Tot - MCMEM.FreeRWM.Used) / MCMEM.FreeRWM.Tot * 100, "0.0") & " %"))
        End If

        AdjustColumnsLV(lv, Me)
        ' Existing children are removed first so repeated refreshes do not stack duplicate "Memory
        ' program" nodes.
        RemoveChildren(tv, nd)
        Dim tnpl As TreeNode
        ' `Find` searches the whole tree by name and the first match gets the new child with key
        ' "ta" and image key "memprog"; if nothing matches, the index error is skipped by `On
        ' Error Resume Next`.
        tnpl = tv.Nodes.Find(nd.Name, True)(0).Nodes.Add("ta", "Memory program", "memprog", "memprog")
    End Sub

    ''' <summary>
    ''' The Siox object sets up its own columns before the command runs, so headers remain visible
    ''' even when command 24 fails.
    ''' </summary>
    Private Sub UpdateSiox(ByRef nd As TreeNode)
        On Error Resume Next
        CurrentUnit.Siox.SetColumns(lv)
        Dim retval As Integer
        ' Command 24 receives the file numbered by `FileNr`; values are written into the list only
        ' after it returns 0.
        retval = ExecuteCommand(24, t, Me, CurrentUnit.Siox.FileNr)
        If retval <> 0 Then
            Exit Sub
        End If
        CurrentUnit.Siox.SetValues(lv)
        AdjustColumnsLV(lv, Me)
    End Sub

    ''' <summary>
    ''' Shows the three login entries held in `CurrentUnit.SystemData`, with passwords masked.
    ''' </summary>
    Private Sub UpdatePasswords(ByRef nd As TreeNode)
        On Error Resume Next
        lv.Columns.Clear()
        lv.Items.Clear()
        lv.Columns.Add("Description")
        lv.Columns.Add("User name")
        lv.Columns.Add("Password")
        Dim retval As Integer
        ' `retval` starts at 0, so each command runs only while all earlier ones succeeded; the
        ' first nonzero result skips the rest and exits below.
        If retval = 0 Then retval = ExecuteCommand(24, t, Me, 1570) 'receiving passwords
        If retval = 0 Then retval = ExecuteCommand(24, t, Me, 1623)
        If retval = 0 Then retval = ExecuteCommand(24, t, Me, 1624)
        If retval = 0 Then retval = ExecuteCommand(24, t, Me, 1625)
        If retval = 0 Then retval = ExecuteCommand(24, t, Me, 1626)
        If retval <> 0 Then
            Exit Sub
        End If
        Dim lvprot As ListViewItem
        Dim pwlen As Integer
        ' This overload takes key, text and image key; rows are keyed "R1" to "R3" and each
        ' carries `SystemData` in its Tag.
        lvprot = lv.Items.Add("R1", "Program protection", ("r5"))
        lvprot.Tag = CurrentUnit.SystemData
        If lvprot.SubItems.Count > 1 Then
            ' Program protection has no user name, so its user column is left blank.
            lvprot.SubItems.Item(1).Text = ""
        Else
            lvprot.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, ""))
        End If
        ' Only the password length is shown, as asterisks: a password "abc" appears as "***" and
        ' an empty one as a blank cell.
        pwlen = Len(CurrentUnit.SystemData.Password)
        If lvprot.SubItems.Count > 2 Then
            lvprot.SubItems.Item(2).Text = New String("*"c, pwlen)
        Else
            lvprot.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, New String("*"c, pwlen)))
        End If

        lvprot = lv.Items.Add("R2", "System connect", ("r5"))
        lvprot.Tag = CurrentUnit.SystemData
        If lvprot.SubItems.Count > 1 Then
            lvprot.SubItems.Item(1).Text = CurrentUnit.SystemData.UserCon
        Else
            lvprot.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, CurrentUnit.SystemData.UserCon))
        End If
        pwlen = Len(CurrentUnit.SystemData.PWCon)
        If lvprot.SubItems.Count > 2 Then
            lvprot.SubItems.Item(2).Text = New String("*"c, pwlen)
        Else
            lvprot.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, New String("*"c, pwlen)))
        End If

        lvprot = lv.Items.Add("R3", "Serial IP connect", ("r5"))
        lvprot.Tag = CurrentUnit.SystemData
        If lvprot.SubItems.Count > 1 Then
            lvprot.SubItems.Item(1).Text = CurrentUnit.SystemData.UserSlip
        Else
            lvprot.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, CurrentUnit.SystemData.UserSlip))
        End If
        pwlen = Len(CurrentUnit.SystemData.PWSlip)
        If lvprot.SubItems.Count > 2 Then
            lvprot.SubItems.Item(2).Text = New String("*"c, pwlen)
        Else
            lvprot.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, New String("*"c, pwlen)))
        End If
        AdjustColumnsLV(lv, Me)
    End Sub

    ''' <summary>
    ''' Command 47 loads the system date; a row is added only when `DateDefined` is set, otherwise
    ''' just the headers remain.
    ''' </summary>
    Private Sub UpdateDate(ByRef nd As TreeNode)
        On Error Resume Next
        lv.Columns.Clear()
        lv.Items.Clear()
        lv.Columns.Add("Description")
        lv.Columns.Add("Value")
        Dim retval As Integer
        retval = ExecuteCommand(47, t, Me, 0)
        If retval <> 0 Then
            Exit Sub
        End If
        Dim lvdate As ListViewItem
        If CurrentUnit.SystemData.DateDefined Then
            ' Keyed "R4" so it follows the "R1" to "R3" rows used on the password view.
            lvdate = lv.Items.Add("R4", "System date", ("r5"))
            lvdate.Tag = CurrentUnit.SystemData
            If lvdate.SubItems.Count > 1 Then
                lvdate.SubItems.Item(1).Text = CurrentUnit.SystemData.SystemDate
            Else

                lvdate.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, CurrentUnit.SystemData.SystemDate))
            End If
        End If
        AdjustColumnsLV(lv, Me)
    End Sub

    ''' <summary>
    ''' Builds one row describing the saved backups from `GlobalFileSave`, without sending any
    ''' command.
    ''' </summary>
    Private Sub UpdateBackups(ByRef nd As TreeNode)
        On Error Resume Next
        lv.Columns.Clear()
        lv.Items.Clear()
        lv.Columns.Add("Exists")
        lv.Columns.Add("LastUpdated")
        lv.Columns.Add("Size")
        lv.Columns.Add("ControllerType")
        lv.Columns.Add("Version")
        lv.Columns.Add("B Mem exists")
        lv.Columns.Add("B Mem last updated")

        Dim lvdate As ListViewItem
        ' The item text fills the "Exists" column with "Yes" or "No".
        If GlobalFileSave.SrecDump.Exists Then
            lvdate = lv.Items.Add("Yes", "r5")
            If lvdate.SubItems.Count > 1 Then
                lvdate.SubItems.Item(1).Text = GlobalFileSave.SrecDump.LastUpdated
            Else
                lvdate.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, GlobalFileSave.SrecDump.LastUpdated))
            End If
            Dim bsize As Integer
            ' `GetBackupSize(0)` is shown in kB with one decimal, for example 3072 gives "3.0Kb".
            bsize = GetBackupSize(0)
            If lvdate.SubItems.Count > 2 Then
                lvdate.SubItems.Item(2).Text = VB6.Format(bsize / 1024, "0.0") & "Kb"
            Else
                lvdate.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, VB6.Format(bsize / 1024, "0.0") & "Kb"))
            End If
            If lvdate.SubItems.Count > 3 Then
                lvdate.SubItems.Item(3).Text = GetControllertype(GlobalFileSave.ControllerINfo.ControllerType)
            Else
                lvdate.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, GetControllertype(GlobalFileSave.ControllerINfo.ControllerType)))
            End If
            If lvdate.SubItems.Count > 4 Then
                ' Version is joined from three parts, so 3, 1 and 7 give "V3.1.7".
                lvdate.SubItems.Item(4).Text = "V" & GlobalFileSave.ControllerINfo.VersionMajor & "." & GlobalFileSave.ControllerINfo.VersionMinor & "." & GlobalFileSave.ControllerINfo.VersionRevision
            Else
                lvdate.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, "V" & GlobalFileSave.ControllerINfo.VersionMajor & "." & GlobalFileSave.ControllerINfo.VersionMinor & "." & GlobalFileSave.ControllerINfo.VersionRevision))
            End If
        Else
            ' All four remaining main-backup columns are filled with blanks so subitems 1 to 4
            ' exist before the battery columns are added.
            lvdate = lv.Items.Add("No", "r5")
            If lvdate.SubItems.Count > 1 Then
                lvdate.SubItems.Item(1).Text = ""
            Else
                lvdate.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, ""))
            End If
            If lvdate.SubItems.Count > 2 Then
                lvdate.SubItems.Item(2).Text = ""
            Else
                lvdate.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, ""))
            End If
            If lvdate.SubItems.Count > 3 Then
                lvdate.SubItems.Item(3).Text = ""
            Else
                lvdate.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, ""))
            End If
            If lvdate.SubItems.Count > 4 Then
                lvdate.SubItems.Item(4).Text = ""
            Else
                lvdate.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, ""))
            End If
        End If

        ' Inserting at index 5 needs subitems 0 to 4 to exist, which both branches above
        ' guarantee; the same `lvdate` row is extended.
        If GlobalFileSave.BattDump.Exists Then
            If lvdate.SubItems.Count > 5 Then
                lvdate.SubItems.Item(5).Text = "Yes"
            Else
                lvdate.SubItems.Insert(5, New ListViewItem.ListViewSubItem(Nothing, "Yes"))
            End If

            If lvdate.SubItems.Count > 6 Then
                lvdate.SubItems.Item(6).Text = GlobalFileSave.BattDump.LastUpdated
            Else
                lvdate.SubItems.Insert(6, New ListViewItem.ListViewSubItem(Nothing, GlobalFileSave.BattDump.LastUpdated))
            End If
        Else
            ' A missing battery backup leaves both battery columns blank rather than showing "No".
            If lvdate.SubItems.Count > 5 Then
                lvdate.SubItems.Item(5).Text = ""
            Else
                lvdate.SubItems.Insert(5, New ListViewItem.ListViewSubItem(Nothing, ""))
            End If

            If lvdate.SubItems.Count > 6 Then
                lvdate.SubItems.Item(6).Text = ""
            Else
                lvdate.SubItems.Insert(6, New ListViewItem.ListViewSubItem(Nothing, ""))
            End If
        End If

        AdjustColumnsLV(lv, Me)
    End Sub


End Class
