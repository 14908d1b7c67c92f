Imports System.IO
Imports Microsoft.Office.Interop.MSProject

Public Class frmListMgmt

#Region "Variable Declaration"
    ' ======================================
    ' ======================================
    ' Variable Declaration
    ' ======================================
    ' ======================================
    Dim sConfigPath As String
    ''' <summary>
    ''' "[PROFILE]" is replaced with the profile name after ClearInvalChars, giving one file per
    ''' profile.
    ''' </summary>
    Private Const LIST_FILE As String = "CP_List_[PROFILE].txt"

    Private Const sApp As String = "List Management"

    ' bEnableEvents is our gate. Setting it to true enables the running of events, while false disables it (ie, a fuse to short the event)
    ' We typically short the events when making multiple GUI modifications or to break routine recursion caused by triggering other event procedures..
    '  .. as well as other instances where the GUI is being modified, but the behavior should not change
    Dim bEnableEvents As Boolean

    ''' <summary>
    ''' Each entry holds one list as Name, Type and Value. Type is "UID", "FILTER" or empty, and a
    ''' UID Value is a comma-joined string such as "12,40". Element 0 is the first list read from
    ''' the profile file, named DefaultList when no name is available. Deleting marks all three
    ''' fields "DELETED" rather than removing the entry; ExportList skips such entries and the array
    ''' is then reread from file.
    ''' </summary>
    Dim ldLists() As ListData
    ''' <summary>
    ''' Index into ldLists of the list on screen, set only by LoadListData. It is also used as the
    ''' cbLists index, which matches only while no entry is marked DELETED, since marked entries are
    ''' left out of the drop-down.
    ''' </summary>
    Dim iCurrentList As Integer

    Dim sCurrentProf As String
    ''' <summary>
    ''' Set once a blank UID list save was either declined or turned into a delete; CloseProcess
    ''' then skips its save prompt.
    ''' </summary>
    Dim bCloseBlankNoSave As Boolean

    ''' <summary>
    ''' Cleared while a list is being loaded so SetListType clears UID rows without asking.
    ''' </summary>
    Dim bShowTypeChangeWarning As Boolean

#End Region
#Region "Button/MenuItem Click Code"
    ''' <summary>
    ''' FormClosing still runs CloseProcess after this save.
    ''' </summary>
    Private Sub btnSaveList_Click(sender As Object, e As EventArgs) Handles btnSaveList.Click
        SaveList(cbLists.Text)
        Me.Close()
    End Sub
    ''' <summary>
    ''' SaveList reads cbFilters.Text itself, so the saved filter is whatever is shown at save time.
    ''' </summary>
    Private Sub cbFilters_Click(sender As Object, e As EventArgs) Handles cbFilters.Click
10:     On Error GoTo ErrHandler
20:     If cbFilters.SelectedText <> ldLists(iCurrentList).Name And bEnableEvents = True Then
30:         ldLists(iCurrentList).Value = cbFilters.SelectedText
40:         If ldLists(iCurrentList).Type <> "FILTER" Then
50:             ldLists(iCurrentList).Type = "FILTER"
60:         End If
70:     End If
80:     On Error GoTo 0
90:     Exit Sub
ErrHandler:
100:    ShowError(Erl, Err.Number & "-" & Err.Description, "cbFilters_Click", "Form frmListMgmt", "")
    End Sub

    ''' <summary>
    ''' Every close route passes through CloseProcess, which offers to save and stores the last list
    ''' name.
    ''' </summary>
    Private Sub frmListMgmt_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseProcess()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        DeleteList(True)
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which runs CloseProcess again; bCloseBlankNoSave keeps it from
    ''' asking a second time.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        CloseProcess()
        bCloseBlankNoSave = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Names are compared with =, so duplicate detection is an exact match. The new entry starts
    ''' with an empty Type, which LoadListData shows as a Filter list, and the type warning is
    ''' suppressed meanwhile. The new list exists only in memory until saved.
    ''' </summary>
    Private Sub CreateNewListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateNewListToolStripMenuItem.Click
10:     ' Prompt to save existing data (if any)
20:     ' Prompt user for new list name
30:     ' Create a new, blank list name in the array of list types
        ' Refresh and set selected list to the new blank list name
40:     On Error GoTo ErrHandler
        Dim sNewList As String
        Dim i As Integer

50:     If CheckForListChanges() = True Then
            Dim iResponse As MsgBoxResult
60:         iResponse = MsgBox("You have unsaved changes in your current list. Would you like to save now?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, sApp)
70:         If iResponse = MsgBoxResult.Yes Then
80:             SaveList(cbLists.Text)
90:         End If
100:    End If

110:    sNewList = InputBox("Please enter the name for the new list:", "New List")
120:    If sNewList <> "" Then
130:        For i = LBound(ldLists) To UBound(ldLists)
140:            If ldLists(i).Name = sNewList Then
150:                MsgBox("A list with this name already exists in the current profile. Please change that list's name or choose another.", MsgBoxStyle.Critical, sApp)
160:                Exit Sub
170:            End If
180:        Next i
190:        bShowTypeChangeWarning = False
200:        ReDim Preserve ldLists(UBound(ldLists) + 1)
210:        ldLists(UBound(ldLists)).Name = sNewList
220:        LoadListData(ldLists, UBound(ldLists))
230:        bShowTypeChangeWarning = True
240:    End If
250:    On Error GoTo 0
260:    Exit Sub
ErrHandler:
270:    ShowError(Erl, Err.Number & "-" & Err.Description, "mnuNew_Click", "Form frmListMgmt", "")
    End Sub

    ''' <summary>
    ''' SaveList rewrites the whole profile file, so the rename is kept at once, together with any
    ''' other unsaved edits.
    ''' </summary>
    Private Sub RenameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenameToolStripMenuItem.Click
10:     ' Need to make sure the user isn't trying to rename to the same name the list already has
20:     ' Need to loop through the current list array to make sure the desired new name isn't already in use
30:     On Error GoTo ErrHandler
        Dim sNewName As String
        Dim iIndex As Integer

40:     sNewName = InputBox("Please enter the new name for this list:", "Rename List", cbLists.Text)
50:     If sNewName <> cbLists.Text And sNewName <> "" Then
60:         For iIndex = LBound(ldLists) To UBound(ldLists)
70:             If ldLists(iIndex).Name = sNewName Then
80:                 MsgBox("A list with this name already exists in the current profile. Please change that list's name or choose another.", MsgBoxStyle.Critical, sApp)
90:                 Exit Sub
100:            End If
110:        Next iIndex
120:        For iIndex = LBound(ldLists) To UBound(ldLists)
130:            If ldLists(iIndex).Name = cbLists.Text Then
140:                ldLists(iIndex).Name = sNewName
150:                cbLists.SelectedText = sNewName
160:            End If
170:        Next iIndex
180:        SaveList(ldLists(iCurrentList).Name)
190:        LoadListData(ldLists, cbLists.SelectedIndex)
200:    End If
210:    On Error GoTo 0
220:    Exit Sub
ErrHandler:
230:    ShowError(Erl, Err.Number & "-" & Err.Description, "mnuRename_Click", "Form frmListMgmt", "")
    End Sub

    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click
        SaveList(cbLists.Text)
    End Sub

    Private Sub radbtnFilter_Click(sender As Object, e As EventArgs) Handles radbtnFilter.Click
        If bEnableEvents = True Then
            SetListType("FILTER")
        End If
    End Sub
    Private Sub radbtnUID_Click(sender As Object, e As EventArgs) Handles radbtnUID.Click
        If bEnableEvents = True Then
            SetListType("UID")
        End If
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        AddUID(txtUID.Text, True)
    End Sub
    ''' <summary>
    ''' Only the Enter path clears the text box; the Add button leaves it.
    ''' </summary>
    Private Sub txtUID_KeyDown(sender As Object, e As KeyEventArgs) Handles txtUID.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            AddUID(txtUID.Text, True)
            txtUID.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' txtUID is multiline, so Enter would otherwise insert a line break; KeyDown already performs
    ''' the add.
    ''' </summary>
    Private Sub txtUID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUID.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Clears the Value but keeps the list's Type.
    ''' </summary>
    Private Sub btnRemoveAll_Click(sender As Object, e As EventArgs) Handles btnRemoveAll.Click
10:     ' If there are no items in the list, skip the removal
20:     On Error GoTo ErrHandler
30:     If lvUIDDisplay.Items.Count > 0 Then
            ' Loop through the list and count backwards from highest to lowest. This way we're... 
            ' ... deleting items from the "bottom up" preventing out of range errors when re-ordering
            Dim i As Integer
40:         For i = (lvUIDDisplay.Items.Count - 1) To 0 Step -1
50:             lvUIDDisplay.Items.Remove(lvUIDDisplay.Items.Item(i))
60:         Next i
70:     End If
80:     ldLists(iCurrentList).Value = ""
90:     On Error GoTo 0
100:    Exit Sub
ErrHandler:
110:    ShowError(Erl, Err.Number & "-" & Err.Description, "btnRemoveAll_Click", "Form frmListMgmt", "")
    End Sub

    ''' <summary>
    ''' Selected indices are gathered in ascending order and removed from the highest down, so each
    ''' removal leaves the lower indices valid. The stored Value is then rebuilt from the first
    ''' column of the remaining rows: rows 12 and 40 give "12,40", with the trailing comma trimmed.
    ''' The entry is found by the name in cbLists, falling back to element 0.
    ''' </summary>
    Private Sub btnRemoveSel_Click(sender As Object, e As EventArgs) Handles btnRemoveSel.Click
10:     ' If there are no selected items in the list, exit
20:     ' Collect selected items that are at the bottom of the list into an array
30:     ' Since the list will be re-ordered after each item is removed, remove them from the bottom up
40:     ' .. so that we don't have to worry about the index numbers of removed items changing
50:     On Error GoTo ErrHandler
60:     If lvUIDDisplay.SelectedItems.Count = 0 Then Exit Sub

        Dim iListLoc, i As Integer
        Dim aryIndxList() As Integer
        ' Find the location of our list's record in the array
70:     For i = LBound(ldLists) To UBound(ldLists)
80:         If ldLists(i).Name = cbLists.Text Then
90:             iListLoc = i
100:            Exit For
110:        End If
120:    Next i
130:    i = 0
140:    For Each itm As ListViewItem In lvUIDDisplay.Items
150:        If itm.Selected = True Then
160:            ReDim Preserve aryIndxList(i)
170:            aryIndxList(i) = itm.Index()
180:            i = i + 1
190:        End If
200:    Next
210:    For i = UBound(aryIndxList) To LBound(aryIndxList) Step -1
220:        lvUIDDisplay.Items.Remove(lvUIDDisplay.Items(aryIndxList(i)))
230:    Next i
240:    ldLists(iListLoc).Value = ""
250:    If lvUIDDisplay.Items.Count > 0 Then
260:        For Each itm As ListViewItem In lvUIDDisplay.Items
270:            ldLists(iListLoc).Value = ldLists(iListLoc).Value & itm.Text & ","
280:        Next
290:        ldLists(iListLoc).Value = Strings.Left(ldLists(iListLoc).Value, Len(ldLists(iListLoc).Value) - 1)
300:    End If
310:    On Error GoTo 0
320:    Exit Sub
ErrHandler:
330:    ShowError(Erl, Err.Number & "-" & Err.Description, "btnRemoveSel_Click", "Form frmListMgmt", "")
    End Sub

    Private Sub cbLists_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbLists.SelectedIndexChanged
        ' This is only going to happen if the user clicks the list drop-down and selects a different list
        ' If the form is updating the list, then it will handle the updating of lists outside this sub routine
        If bEnableEvents = True Then
            ListSelection()
        End If
    End Sub
    Private Sub cbProfile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbProfile.SelectedIndexChanged
        If bEnableEvents = True Then
            ProfileSelection()
        End If
    End Sub
#End Region
#Region "Form Load/Close Code"
    ''' <summary>
    ''' Load runs with events gated so filling the drop-downs does not start ListSelection or
    ''' ProfileSelection. Filters are loaded before LoadListData because a FILTER list is matched
    ''' against cbFilters items. LoadFilterData and LoadListData both reopen the gate on exit, so it
    ''' is closed again before the type buttons are set.
    ''' </summary>
    Private Sub frmListMgmt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
10:     ' Load Profiles
20:     ' Load lists for Profile
30:     ' Load last used list
40:     On Error GoTo ErrHandler
        ' Stays 0 when no last-used name is stored or the stored name is not among the lists.
        Dim iListPos As Integer
50:     sConfigPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\OBTEREL Tools\CP Lists\"
60:     bEnableEvents = False
        ' bCloseBlankNoSave = False means that we want to prompt them to save if they have something in the current list
70:     bCloseBlankNoSave = False
80:     LoadProfiles(Me)
90:     sCurrentProf = cbProfile.Text

100:    ldLists = GatherListData(sConfigPath & Replace(LIST_FILE, "[PROFILE]", ClearInvalChars(cbProfile.Text, "^")))
110:    LoadFilterData()

120:    Dim sLastListUsed As String = GetSetting("CriticalPath2020", "Profiles\" & ClearInvalChars(WorkingProfile.ProfileName, "^"), "LastListSelected", "")
130:    If sLastListUsed <> "" Then
            Dim i As Integer
140:        For i = LBound(ldLists) To UBound(ldLists)
150:            If ldLists(i).Name = sLastListUsed Then
                    ' Found the correct list location
160:                iListPos = i
170:            End If
180:        Next i
190:    Else
200:        iListPos = 0
210:    End If

220:    LoadListData(ldLists, iListPos)
230:    bEnableEvents = False
        ' Set List Type
240:    If ldLists(iListPos).Type = "FILTER" Or ldLists(iListPos).Type = "" Then
250:        radbtnFilter.Checked = True
260:        SetListType("FILTER")
270:        If ldLists(LBound(ldLists)).Type = "" Then ldLists(LBound(ldLists)).Type = "FILTER"
280:    Else
290:        radbtnUID.Checked = True
300:        SetListType("UID")
310:    End If
320:    bEnableEvents = True
330:    On Error GoTo 0
340:    Exit Sub
ErrHandler:
350:    ShowError(Erl, Err.Number & "-" & Err.Description, "Form_Load", "Form frmListMgmt", "")
    End Sub
#End Region
#Region "Sub Routines"
    ''' <summary>
    ''' With bShowMessage False, as when rebuilding rows from a saved Value, no validation runs and
    ''' a UID missing from the active project gets an "NA" row. Empty input always returns without a
    ''' row. This matters because appending to an empty Value leaves a leading comma: adding 12 to
    ''' "" gives ",12", and splitting that yields an empty first piece. The UID is written into
    ''' ldLists(iCurrentList), not into any array passed to LoadListData.
    ''' </summary>
    Private Sub AddUID(sUID As String, Optional bShowMessage As Boolean = False)
10:     ' Validate the UID when messages are shown
20:     ' Build the row from the active project (or mark the task as missing)
30:     ' Append the UID to the current list's value
40:     On Error GoTo ErrHandler
50:     If (sUID = "" Or IsTask(sUID) = False) And bShowMessage = True Then
60:         MsgBox("Please enter a valid UID", MsgBoxStyle.Critical, sApp)
70:         Exit Sub
80:     ElseIf IsUnique(sUID) = False And bShowMessage = True Then
90:         MsgBox("This UID is already in the list.", MsgBoxStyle.Critical, sApp)
100:        Exit Sub
110:    End If
120:    If sUID = "" Then Exit Sub
        Dim CoreItem As ListViewItem
        Dim arBuildData() As String
130:    If TaskExists(sUID) = True Then
140:        arBuildData = {sUID, objProject.ActiveProject.Tasks.UniqueID(CLng(sUID)).ID, objProject.ActiveProject.Tasks.UniqueID(CLng(sUID)).Name}
150:    Else
160:        arBuildData = {sUID, "NA", "TASK DOES NOT EXIST IN THE ACTIVE SCHEDULE"}
170:    End If

180:    CoreItem = New ListViewItem(arBuildData)
190:    lvUIDDisplay.Items.Add(CoreItem)
        ' Check if we're already in the list Value before adding this UID to it
200:    If InStr("," & ldLists(iCurrentList).Value & ",", "," & sUID & ",") = 0 Then ldLists(iCurrentList).Value = ldLists(iCurrentList).Value & "," & sUID
210:    On Error GoTo 0
220:    Exit Sub
ErrHandler:
230:    ShowError(Erl, Err.Number & "-" & Err.Description, "AddUID", "Form frmListMgmt", "")
    End Sub
    ''' <summary>
    ''' Each kept line has the form Name|Type|Value, for example "Crit|UID|12,40". Lines with fewer
    ''' than two "|" are skipped, and any text after a third "|" is dropped. The result always has
    ''' at least element 0; a missing file, or a file with no usable line, gives a single
    ''' empty-typed list named DefaultList.
    ''' </summary>
    Private Function GatherListData(sFileName As String) As ListData()
10:     ' Get the zeroth index of the array (our custom list); its Name defaults to "DefaultList"
20:     ' Find each header then get the type and value associated with that header
30:
40:
50:     On Error GoTo ErrHandler
        Dim ldTemp() As ListData
60:     Dim iIndex As Integer = 0

70:     ReDim ldTemp(iIndex)

80:     If System.IO.File.Exists(sFileName) = True Then
            Dim tsStream As StreamReader
            Dim sData As String
90:         tsStream = My.Computer.FileSystem.OpenTextFileReader(sFileName)
100:        Do While tsStream.Peek() <> -1
110:            sData = tsStream.ReadLine()
120:            If sData <> "" And InStr(sData, "|") <> InStrRev(sData, "|") Then
130:                ReDim Preserve ldTemp(iIndex)
140:                ldTemp(iIndex).Name = Split(sData, "|")(0)
150:                ldTemp(iIndex).Type = Split(sData, "|")(1)
160:                ldTemp(iIndex).Value = Split(sData, "|")(2)
170:                iIndex = iIndex + 1
180:            End If
190:        Loop
200:        tsStream.Close()
210:        If ldTemp(LBound(ldTemp)).Name = "" Then
220:            ldTemp(LBound(ldTemp)).Name = "DefaultList"
230:        End If
240:    Else
250:        ldTemp(iIndex).Name = "DefaultList"
260:        ldTemp(iIndex).Type = ""
270:        ldTemp(iIndex).Value = ""
280:    End If
290:    GatherListData = ldTemp
300:    On Error GoTo 0
310:    Exit Function
ErrHandler:
320:    ShowError(Erl, Err.Number & "-" & Err.Description, "GatherListData", "Form frmListMgmt", "")
    End Function

    ''' <summary>
    ''' Fills cbLists from ldData, leaving out DELETED entries, then shows the selected list.
    ''' iCurrentList keeps its previous value when iSelection is outside the array. The gate is
    ''' closed while SelectedIndex is set so cbLists_SelectedIndexChanged does not reenter
    ''' ListSelection. A FILTER Value not found among cbFilters items shows a message and stops; an
    ''' empty Value or an empty filter drop-down shows nothing. UID rows are rebuilt through AddUID,
    ''' which writes to ldLists, so ldData is expected to be ldLists.
    ''' </summary>
    Private Sub LoadListData(ByRef ldData() As ListData, iSelection As Integer)
10:     ' ldData is the array of lists with their values (pass in ldData())
20:     ' iSelection is the index of the list we want to load into the cbLists ddbox (pass in 0 for the first index in ldData())
30:
40:
50:     On Error GoTo ErrHandler
        Dim arSplit() As String
        Dim i As Integer
60:     cbLists.Items.Clear()
70:     For i = LBound(ldData) To UBound(ldData)
80:         If ldData(i).Name <> "DELETED" Then cbLists.Items.Add(ldData(i).Name)
90:         If i = iSelection Then
100:            iCurrentList = i
110:        End If
120:    Next i
130:    bEnableEvents = False
140:    cbLists.SelectedIndex = iCurrentList
150:    bEnableEvents = True
        ' Set group boxes to appropriate list type
160:    SetListType(ldData(iCurrentList).Type)
170:    If ldData(iCurrentList).Value <> "DELETED" Then
180:        If ldData(iCurrentList).Type = "FILTER" Then
190:            For i = 0 To cbFilters.Items.Count - 1
200:                If cbFilters.Items.Item(i) = ldData(iCurrentList).Value And ldData(iCurrentList).Value <> "" Then
210:                    cbFilters.SelectedIndex = i
220:                    Exit For
230:                ElseIf i = cbFilters.Items.Count - 1 And ldData(iCurrentList).Value <> "" Then
240:                    MsgBox("Could not find the filter [" & ldData(iCurrentList).Value & "] in the active project.", MsgBoxStyle.Critical, sApp)
250:                    Exit Sub
260:                End If
270:            Next i
280:        Else
                ' Else, list type = "UID", so separate each UID by a , and add them to the group box vewlisting
290:            lvUIDDisplay.Items.Clear()
300:            arSplit = Split(ldData(iCurrentList).Value, ",")
310:            For i = LBound(arSplit) To UBound(arSplit)
320:                AddUID(arSplit(i), False)
330:            Next i
340:        End If
350:    End If
360:    On Error GoTo 0
370:    Exit Sub
ErrHandler:
380:    ShowError(Erl, Err.Number & "-" & Err.Description, "LoadListData", "Form frmListMgmt", "")
    End Sub

    ''' <summary>
    ''' Built-in filter names listed here are left out. Matching is by substring of the joined
    ''' string, so any name found inside it is left out too, not only whole entries. The gate is
    ''' left open on exit whatever its state on entry.
    ''' </summary>
    Private Sub LoadFilterData()
10:     ' Load the active project's custom task filters into the filter drop-down
20:     On Error GoTo ErrHandler
30:     bEnableEvents = False
40:     cbFilters.Items.Clear()
        Dim CoreItem As Object
50:     For Each CoreItem In objProject.ActiveProject.TaskFilters
60:         If InStr("All Tasks|Active Tasks|Late Tasks|Completed Tasks|Critical|Incomplete Tasks|Date Range...|Milestones|Summary Tasks|" & _
                                                "Task Range...|Tasks With Estimated Durations|Using Resource...|", CoreItem.Name) = 0 Then
70:             cbFilters.Items.Add(CoreItem.Name)
80:         End If
90:     Next
100:    bEnableEvents = True
110:    On Error GoTo 0
120:    Exit Sub
ErrHandler:
130:    ShowError(Erl, Err.Number & "-" & Err.Description, "LoadFilterData", "Form frmListMgmt", "")
    End Sub
    ''' <summary>
    ''' iCurrentList still points at the list being left, since only LoadListData moves it, so the
    ''' save offer covers that list. The type warning is suppressed while the new list loads.
    ''' </summary>
    Private Sub ListSelection()
10:     ' Offer to save the current list before loading the selected one
20:     On Error GoTo ErrHandler
30:     If CheckForListChanges() = True Then
            Dim iResponse As MsgBoxResult
40:         iResponse = MsgBox("You have unsaved changes for this list [" & ldLists(iCurrentList).Name & "]. Would you like to save now?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, sApp)
50:         If iResponse = MsgBoxResult.Yes Then
60:             SaveList(ldLists(iCurrentList).Name)
70:         End If
80:     End If
90:     bShowTypeChangeWarning = False
100:    LoadListData(ldLists, cbLists.SelectedIndex)
110:    bShowTypeChangeWarning = True
120:    On Error GoTo 0
130:    Exit Sub
ErrHandler:
140:    ShowError(Erl, Err.Number & "-" & Err.Description, "ListSelection", "Form frmListMgmt", "")
    End Sub
    ''' <summary>
    ''' sCurrentProf is updated only after the save offer, so CheckForListChanges compares against
    ''' the file of the profile being left.
    ''' </summary>
    Private Sub ProfileSelection()
10:     ' Offer to save the current lists before loading the selected profile's lists
20:     On Error GoTo ErrHandler
30:     If CheckForListChanges() = True Then
            Dim iResponse As MsgBoxResult
40:         iResponse = MsgBox("You currently have unsaved changes you made to the lists for Settings Profile [" & sCurrentProf & "]. Do you want to save now?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, sApp)
50:         If iResponse = MsgBoxResult.Yes Then
60:             SaveList(ldLists(iCurrentList).Name)

70:         End If
80:     End If
90:     sCurrentProf = cbProfile.GetItemText(cbProfile.SelectedItem)
100:    ldLists = GatherListData(sConfigPath & Replace(LIST_FILE, "[PROFILE]", ClearInvalChars(sCurrentProf, "^")))
110:    bShowTypeChangeWarning = False
120:    LoadListData(ldLists, 0)
130:    bShowTypeChangeWarning = True
140:    On Error GoTo 0
150:    Exit Sub
ErrHandler:
160:    ShowError(Erl, Err.Number & "-" & Err.Description, "ProfileSelection", "Form frmListMgmt", "")
    End Sub

    ''' <summary>
    ''' Rewrites the whole profile file from ldLists, not only the list being saved, so every
    ''' unsaved edit in memory is written too. The old file is deleted first with errors ignored,
    ''' which covers a file that does not exist yet. The folder above CP Lists and CP Lists itself
    ''' are both created when missing. Entries are joined with vbNewLine, with no trailing line
    ''' break.
    ''' </summary>
    Private Sub ExportList() ' Saves current Profile's Lists
10:     ' Delete the file for the current profile
20:     ' Make sure the configuration folders exist
30:     ' Write the lists that are not deleted
40:
        Dim writer As StreamWriter
        Dim sWriteData As String
        Dim i As Integer
50:     Dim sCuProf As String = ClearInvalChars(sCurrentProf, "^")

60:     On Error Resume Next
        ' Delete the File for the current profile name
70:     Kill(sConfigPath & Replace(LIST_FILE, "[PROFILE]", sCuProf))
80:     On Error GoTo ErrHandler
90:     If Not Directory.Exists(Strings.Left(sConfigPath, InStrRev(sConfigPath, "\", Len(sConfigPath) - 1))) Then
100:        MkDir(Strings.Left(sConfigPath, InStrRev(sConfigPath, "\", Len(sConfigPath) - 1)))
110:        MkDir(sConfigPath)
120:    ElseIf Not Directory.Exists(sConfigPath) Then
130:        MkDir(sConfigPath)
140:    End If

150:    writer = My.Computer.FileSystem.OpenTextFileWriter(sConfigPath & Replace(LIST_FILE, "[PROFILE]", sCuProf), False)

        ' Write the default list to file
160:    If ldLists(LBound(ldLists)).Name <> "DELETED" Then sWriteData = ldLists(0).Name & "|" & ldLists(0).Type & "|" & ldLists(0).Value
        ' When element 0 is DELETED, sWriteData starts empty and the file opens with a blank line,
        ' which GatherListData skips.
        For i = LBound(ldLists) + 1 To UBound(ldLists)
170:        If ldLists(i).Name <> "DELETED" Then sWriteData = sWriteData & vbNewLine & ldLists(i).Name & "|" & ldLists(i).Type & "|" & ldLists(i).Value
180:    Next i

190:    writer.Write(sWriteData)
200:    writer.Close()

210:    On Error GoTo 0
220:    Exit Sub
ErrHandler:
230:    ShowError(Erl, Err.Number & "-" & Err.Description, "ExportList", "Form frmListMgmt", "")
    End Sub

    ''' <summary>
    ''' Copies the on-screen controls into the entry named sListName, then writes the whole profile
    ''' through ExportList; when no entry has that name, the file is still rewritten from memory. A
    ''' blank UID list is never written as such. The user may delete it, and either way
    ''' bCloseBlankNoSave is set so closing does not prompt again.
    ''' </summary>
    Private Sub SaveList(sListName As String)
10:     '1. Loop through the list array and find the listname we want to save
20:
30:
40:     On Error GoTo ErrHandler
        Dim i As Integer
50:     For i = LBound(ldLists) To UBound(ldLists)
60:         If ldLists(i).Name = sListName Then
70:             If radbtnUID.Checked = True Then
                    ' So that we can confirm if there are no entries, close the list properly and there's no confusion over.. 
                    ' .. where/when the program is looking for/expecting the list as opposed to doing the default filter
80:                 If lvUIDDisplay.Items.Count = 0 Then
                        Dim iConfirm As Integer
90:                     iConfirm = MsgBox("Saving a blank list will delete it. Do you want to delete this list?", MsgBoxStyle.YesNo, sApp)
100:                    If iConfirm = vbYes Then
110:                        DeleteList(False, i)
120:                    End If
130:                    bCloseBlankNoSave = True
                        ' Returns without ExportList; when deletion was chosen, DeleteList has
                        ' already written the file.
                        Exit Sub
140:                End If
                    ' If we have UID entries, update the listdata array.
                    Dim itmUID As ListViewItem
150:                ldLists(i).Type = "UID"
160:                ldLists(i).Value = ""
170:                For Each itmUID In lvUIDDisplay.Items()
180:                    ldLists(i).Value = ldLists(i).Value & itmUID.Text & ","
190:                Next
200:                If ldLists(i).Value <> "" Then ldLists(i).Value = Strings.Left(ldLists(i).Value, Len(ldLists(i).Value) - 1)
210:            ElseIf radbtnFilter.Checked = True Then
220:                ldLists(i).Type = "FILTER"
230:                ldLists(i).Value = cbFilters.Text
240:            End If
250:        End If
260:    Next i

        ' 2. Export the list to file
270:    ExportList()

280:    On Error GoTo 0
290:    Exit Sub
ErrHandler:
300:    ShowError(Erl, Err.Number & "-" & Err.Description, "SaveList", "Form frmListMgmt", "")
    End Sub

    ''' <summary>
    ''' Deletion marks the entry, writes the file without it, then rereads the file so the marked
    ''' entry disappears and array and drop-down indices line up again. iListIndex is Object so that
    ''' Nothing can mean the list shown in cbLists. The view moves to the first list even when the
    ''' user declines.
    ''' </summary>
    Private Sub DeleteList(bConfirmMsg As Boolean, Optional iListIndex As Object = Nothing)
        ' bConfirmMsg - true = Ask the user if they're sure before deleting the list
10:     On Error GoTo ErrHandler
        Dim sDelList, sNewPath, sListValue As String
        Dim iResponse As MsgBoxResult
        Dim i As Integer
20:
30:
40:     If iListIndex Is Nothing Then
50:         sDelList = cbLists.Text
60:     Else
70:         sDelList = ldLists(iListIndex).Name
80:     End If

90:     If bConfirmMsg = True Then iResponse = MsgBox("Are you sure you want to permanently delete the List [" & ldLists(iCurrentList).Name & "] associated with Settings Profile [" & cbProfile.Text & "] from the Critical Path tool?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, sApp)

100:    If iResponse = MsgBoxResult.Yes Or bConfirmMsg = False Then
110:        For i = LBound(ldLists) To UBound(ldLists)
120:            If ldLists(i).Name = sDelList Then
130:                ldLists(i).Name = "DELETED"
140:                ldLists(i).Type = "DELETED"
150:                ldLists(i).Value = "DELETED"
160:                Exit For
170:            End If
180:        Next i

190:        ExportList()
200:        ReDim ldLists(0)
            ldLists = GatherListData(sConfigPath & Replace(LIST_FILE, "[PROFILE]", ClearInvalChars(cbProfile.Text, "^")))
210:    End If

220:    LoadListData(ldLists, 0)
230:    On Error GoTo 0
240:    Exit Sub
ErrHandler:
250:    ShowError(Erl, Err.Number & "-" & Err.Description, "DeleteList", "Form frmListMgmt", "")
    End Sub
    ''' <summary>
    ''' Exact text match on the first column, so "012" and "12" count as different.
    ''' </summary>
    Private Function IsUnique(sUID As String) As Boolean
        ' Returns false if the UID is not unique
10:     ' Returns true if the UID is unique
20:     On Error GoTo ErrHandler
        Dim CoreItem As ListViewItem
30:     IsUnique = True ' Assume True until we find proof otherwise
40:     For Each CoreItem In lvUIDDisplay.Items
50:         If CoreItem.Text = sUID Then
60:             IsUnique = False
70:         End If
80:     Next
90:     On Error GoTo 0
100:    Exit Function
ErrHandler:
110:    ShowError(Erl, Err.Number & "-" & Err.Description, "IsUnique", "Form frmListMgmt", "")
    End Function
    ''' <summary>
    ''' Non-numeric text is rejected outright. A numeric UID the active project cannot resolve
    ''' raises an error, which the handler turns into False.
    ''' </summary>
    Private Function IsTask(sUID As String) As Boolean
10:     ' Returns false if the UID is not a task in the active project
20:     ' Returns true if the UID is a task in the active project
        Dim tTaskTest As Microsoft.Office.Interop.MSProject.Task
30:     If IsNumeric(sUID) = False Then
40:         IsTask = False
50:         Exit Function
60:     Else
70:         On Error GoTo ErrHandler
80:         tTaskTest = objProject.ActiveProject.Tasks.UniqueID(CLng(sUID))
90:         Return True
ErrHandler:
100:        Return False
        End If
    End Function
    ' Creates and exports data to a lists configuration file with current list data in memory
    Private Sub CloseProcess()

10:     ' If the user hasn't chosen to delete a list STILL containing data, define active list
20:     On Error GoTo ErrHandler

30:     If CheckForListChanges() = True And bCloseBlankNoSave = False Then
            ' If there are unsaved changes, then ask if they want to export them or not
            ' If the user chooses not to save changes, discard all changes when closing
            Dim iResponse As Integer
40:         iResponse = MsgBox("Do you want to save your changes before exiting?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, sApp)
50:         If iResponse = vbYes Then
60:             SaveList(cbLists.Text)
70:         End If
80:     End If

90:     SaveSetting("CriticalPath2020", "Profiles\" & ClearInvalChars(WorkingProfile.ProfileName, "^"), "LastListSelected", cbLists.Text)

100:    On Error GoTo 0
110:    Exit Sub
ErrHandler:
120:    ShowError(Erl, Err.Number & "-" & Err.Description, "CloseProcess", "Form frmListMgmt", "")
    End Sub

    ''' <summary>
    ''' Writes sMode to every entry whose Name equals the current list's Name. An empty mode gets
    ''' the Filter layout without a prompt. Switching to Filter clears the UID rows on screen but
    ''' leaves the stored Value. Declining the warning calls back with "UID", which restores the
    ''' Type. Checked is set with events gated so the radio handlers do not run again.
    ''' </summary>
    Private Sub SetListType(sMode As String)
10:     ' Store the mode on the current list
20:     ' then set up the controls for that mode
30:     On Error GoTo ErrHandler
        Dim i As Integer
40:     For i = LBound(ldLists) To UBound(ldLists)
50:         If ldLists(i).Name = ldLists(iCurrentList).Name And ldLists(i).Type <> sMode Then
60:             ldLists(i).Type = sMode
70:         End If
80:     Next i
        Dim iConfirmation As Integer
90:     If UCase(sMode) = "FILTER" Or sMode = "" Then

100:        If lvUIDDisplay.Items.Count > 0 And sMode <> "" And bShowTypeChangeWarning = True Then
110:            iConfirmation = MsgBox("Switching to a Filter type list will erase the Unique IDs you entered. Do you want to continue?", MsgBoxStyle.YesNo, sApp)
120:            If iConfirmation = vbNo Then
130:                SetListType("UID")
                    Exit Sub
140:            End If
150:        End If
160:        cbFilters.Enabled = True
170:        lvUIDDisplay.Enabled = False
180:        btnAdd.Enabled = False
190:        btnRemoveSel.Enabled = False
200:        btnRemoveAll.Enabled = False
210:        lvUIDDisplay.Items.Clear()
220:        txtUID.Text = ""
230:        txtUID.Enabled = False
240:        bEnableEvents = False
250:        radbtnFilter.Checked = True
260:        bEnableEvents = True

270:    ElseIf UCase(sMode) = "UID" Then
280:        cbFilters.Enabled = False
290:        lvUIDDisplay.Enabled = True
300:        btnAdd.Enabled = True
310:        btnRemoveSel.Enabled = True
320:        btnRemoveAll.Enabled = True
330:        txtUID.Enabled = True
340:        bEnableEvents = False
350:        radbtnUID.Checked = True
360:        bEnableEvents = True

370:    End If

380:    On Error GoTo 0
390:    Exit Sub
ErrHandler:
400:    ShowError(Erl, Err.Number & "-" & Err.Description, "SetListType", "Form frmListMgmt", "")
    End Sub

    ''' <summary>
    ''' Compares memory with the file of sCurrentProf, rereading it on each call. Entries are
    ''' compared by position, so a differing count, a rename or a new list all count as a change.
    ''' sCurrentProf must still name the profile whose lists are in ldLists.
    ''' </summary>
    Private Function CheckForListChanges() As Boolean
10:     ' Because CheckForListChanges() is mostly used before actual save, the Current Name will have already been updated. Therefore..
20:     '.. the current version of ldLists will hold proper Name (old and new)
30:     On Error GoTo ErrHandler
        Dim ldSaveLocation() As ListData
40:     ldSaveLocation = GatherListData(sConfigPath & Replace(LIST_FILE, "[PROFILE]", ClearInvalChars(sCurrentProf, "^")))

50:     If UBound(ldSaveLocation) <> UBound(ldLists) Then
60:         CheckForListChanges = True
70:         Exit Function
80:     End If

        Dim i As Integer
90:     For i = LBound(ldSaveLocation) To UBound(ldSaveLocation)
100:        If (ldSaveLocation(i).Name <> ldLists(i).Name) Or (ldSaveLocation(i).Type <> ldLists(i).Type) _
                Or (ldSaveLocation(i).Value <> ldLists(i).Value) Then
110:            CheckForListChanges = True
120:            Exit Function
130:        End If
140:    Next i
150:    CheckForListChanges = False
160:    On Error GoTo 0
170:    Exit Function
ErrHandler:
180:    ShowError(Erl, Err.Number & "-" & Err.Description, "CheckForListChanges", "Form frmListMgmt", "")
    End Function

#End Region
#Region "Listview Control"
    Private Sub lvUIDDisplay_DrawColumnHeader(sender As System.Object, e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lvUIDDisplay.DrawColumnHeader
        Dim sBrush As New SolidBrush(SystemColors.ControlLight)
        Dim sBrush2 As New SolidBrush(SystemColors.ControlDarkDark)
        Dim pPen As New Pen(sBrush2)
        ' One pixel shorter so the bottom edge of the outline, which DrawRectangle draws on the
        ' last row, stays inside the header bounds.
        Dim rRect As New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height - 1)
        e.Graphics.FillRectangle(sBrush, e.Bounds)
        e.Graphics.DrawRectangle(pPen, rRect)
        e.DrawText(TextFormatFlags.VerticalCenter)
        pPen.Dispose()
        sBrush2.Dispose()
        sBrush.Dispose()

    End Sub
    ''' <summary>
    ''' OwnerDraw is on only for the custom headers; rows and cells are left to default drawing.
    ''' </summary>
    Private Sub lvUIDDisplay_DrawItem(sender As System.Object, e As System.Windows.Forms.DrawListViewItemEventArgs) Handles lvUIDDisplay.DrawItem
        e.DrawDefault = True
    End Sub
    Private Sub lvUIDDisplay_DrawSubItem(sender As System.Object, e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles lvUIDDisplay.DrawSubItem
        e.DrawDefault = True
    End Sub
#End Region
End Class
