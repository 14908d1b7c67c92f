Imports System.IO

''' <summary>
''' Lists the Milestones charts in a folder and puts the ticked ones, one picture per slide, into a
''' PowerPoint presentation saved in that folder.
''' </summary>
Public Class frmExport

    Private Const sApp As String = "Export to PowerPoint"

    ''' <summary>
    ''' lvFiles' ListViewItemSorter. It starts on the name column, ascending, as text.
    ''' </summary>
    Dim lvwSorter As New ListViewColumnSorter

    ' Closed while Load fills the controls, so that chkSubDir's handler neither saves nor refreshes.
    Dim bEnableEvents As Boolean

    ''' <summary>
    ''' The look-in folder and the subfolder choice come from the working profile.
    ''' </summary>
    Private Sub frmExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
10:     On Error GoTo ErrHandler
20:     bEnableEvents = False
30:     lvFiles.ListViewItemSorter = lvwSorter
40:     txtLookIn.Text = WorkingProfile.txtLookIn
50:     chkSubDir.Checked = WorkingProfile.chkSubDir
60:     bEnableEvents = True
70:     LoadFileList()
80:     On Error GoTo 0
90:     Exit Sub
ErrHandler:
100:    ShowError(Erl, Err.Number & "-" & Err.Description, "frmExport_Load", "Form frmExport", "")
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Dim fsf As New System.Windows.Forms.FolderBrowserDialog()

        fsf.Description = "Choose the folder that contains the Milestones Professional charts to export."

        ' If the current folder is blank or missing, browsing starts in the user's Documents folder.
        If Len(txtLookIn.Text) > 0 And Directory.Exists(txtLookIn.Text) Then
            fsf.SelectedPath = txtLookIn.Text
        Else
            fsf.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End If

        ' An empty selection leaves the current folder unchanged.
        If fsf.ShowDialog() = DialogResult.OK And Len(fsf.SelectedPath) > 0 Then
            txtLookIn.Text = fsf.SelectedPath
            SaveAndRefresh()
        End If
    End Sub

    ''' <summary>
    ''' A typed folder is taken when the box is left (btnClose does not validate) or Enter is pressed.
    ''' </summary>
    Private Sub txtLookIn_Validated(sender As Object, e As EventArgs) Handles txtLookIn.Validated
        If txtLookIn.Text <> WorkingProfile.txtLookIn Then SaveAndRefresh()
    End Sub
    Private Sub txtLookIn_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLookIn.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            SaveAndRefresh()
        End If
    End Sub

    Private Sub chkSubDir_CheckedChanged(sender As Object, e As EventArgs) Handles chkSubDir.CheckedChanged
        If bEnableEvents = True Then SaveAndRefresh()
    End Sub

    ''' <summary>
    ''' Clicking the sorted column again reverses the order; another column sorts ascending.
    ''' </summary>
    Private Sub lvFiles_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvFiles.ColumnClick
        If e.Column = lvwSorter.SortColumn Then
            If lvwSorter.SortOrder = SortOrder.Ascending Then
                lvwSorter.SortOrder = SortOrder.Descending
            Else
                lvwSorter.SortOrder = SortOrder.Ascending
            End If
        Else
            lvwSorter.SortColumn = e.Column
            lvwSorter.SortOrder = SortOrder.Ascending
        End If
        Select Case e.Column
            Case colModified.Index
                lvwSorter.SortDataType = "DATE"
            Case colSize.Index
                lvwSorter.SortDataType = "NUMBER"
            Case Else
                lvwSorter.SortDataType = "TEXT"
        End Select
        lvFiles.Sort()
    End Sub

    ''' <summary>
    ''' Each ticked chart is saved as a JPEG beside it (same name, ".jpg") by Milestones, and each
    ''' picture becomes a blank slide of "Critical Path Charts.pptx" in the look-in folder.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
10:     On Error GoTo ErrHandler
        Dim oMiles As Object
        Dim oPP As Object
        Dim oPres As Object
        Dim sJpg() As String
        Dim sPres As String
        Dim i As Integer

20:     If lvFiles.CheckedItems.Count = 0 Then
30:         MsgBox("Please tick the charts to export.", MsgBoxStyle.Exclamation, sApp)
40:         Exit Sub
50:     End If
60:     Me.Cursor = Cursors.WaitCursor
70:     ReDim sJpg(lvFiles.CheckedItems.Count - 1)
80:     oMiles = CreateObject("Milestones")
90:     For i = 0 To UBound(sJpg)
100:        sJpg(i) = Path.ChangeExtension(CStr(lvFiles.CheckedItems(i).Tag), ".jpg")
110:        oMiles.Open(CStr(lvFiles.CheckedItems(i).Tag))
120:        oMiles.SaveBitmap(sJpg(i))
130:        oMiles.Close()
140:    Next i
150:    oMiles = Nothing

        ' Layout 12 is a blank slide.
160:    oPP = CreateObject("PowerPoint.Application")
170:    oPres = oPP.Presentations.Add()
180:    For i = 0 To UBound(sJpg)
190:        oPres.Slides.Add(i + 1, 12).Shapes.AddPicture(sJpg(i), False, True, 0, 0)
200:    Next i
210:    sPres = txtLookIn.Text & "\Critical Path Charts.pptx"
220:    oPres.SaveAs(sPres)
230:    oPres.Close()
240:    oPP.Quit()
250:    oPres = Nothing
260:    oPP = Nothing
270:    Me.Cursor = Cursors.Default
280:    ShowMessage((UBound(sJpg) + 1) & " chart(s) exported. The presentation was saved to " & sPres)
290:    On Error GoTo 0
300:    Exit Sub
ErrHandler:
310:    Me.Cursor = Cursors.Default
320:    ShowError(Erl, Err.Number & "-" & Err.Description, "btnExport_Click", "Form frmExport", "")
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the folder and the subfolder choice in the working profile and lists the charts again.
    ''' </summary>
    Private Sub SaveAndRefresh()
10:     On Error GoTo ErrHandler
20:     WorkingProfile.txtLookIn = txtLookIn.Text
30:     WorkingProfile.chkSubDir = chkSubDir.Checked
40:     WorkingProfile.saveExportOptions()
50:     LoadFileList()
60:     On Error GoTo 0
70:     Exit Sub
ErrHandler:
80:     ShowError(Erl, Err.Number & "-" & Err.Description, "SaveAndRefresh", "Form frmExport", "")
    End Sub

    ''' <summary>
    ''' Lists the files in txtLookIn (and its subfolders when chkSubDir is ticked) whose extension is
    ''' sMilesVersion. Each item keeps the chart's full path in its Tag. The size is in whole KB,
    ''' rounded up, so that the sorter's NUMBER comparison reads it.
    ''' </summary>
    Private Sub LoadFileList()
10:     On Error GoTo ErrHandler
        Dim lstItems As New List(Of ListViewItem)
        Dim sFile As String
        Dim fi As FileInfo
        Dim itm As ListViewItem

20:     lvFiles.Items.Clear()
30:     If Not Directory.Exists(txtLookIn.Text) Then
40:         ShowMessage("The folder """ & txtLookIn.Text & """ does not exist.")
50:         Exit Sub
60:     End If
70:     For Each sFile In Directory.GetFiles(txtLookIn.Text, "*", If(chkSubDir.Checked, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly))
80:         If sMilesVersion <> "" And String.Equals(Path.GetExtension(sFile), sMilesVersion, StringComparison.OrdinalIgnoreCase) Then
90:             fi = New FileInfo(sFile)
100:            itm = New ListViewItem(fi.Name)
110:            itm.SubItems.Add(fi.DirectoryName)
120:            itm.SubItems.Add(fi.LastWriteTime.ToString())
130:            itm.SubItems.Add(Math.Ceiling(fi.Length / 1024) & " KB")
140:            itm.Tag = fi.FullName
150:            lstItems.Add(itm)
160:        End If
170:    Next
180:    lvFiles.Items.AddRange(lstItems.ToArray())
190:    On Error GoTo 0
200:    Exit Sub
ErrHandler:
210:    ShowError(Erl, Err.Number & "-" & Err.Description, "LoadFileList", "Form frmExport", "")
    End Sub

End Class
