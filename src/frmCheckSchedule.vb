' Runs a set of schedule checks on the active Microsoft Project file and shows each result as a
' count on a form label. Most checks follow one pattern: rebuild the shared filter FILTERNAME with
' FilterEdit, apply it through SafeFilter, select the whole sheet, count the selected tasks, then
' reapply "All Tasks". The Load handler must run before any check, because it attaches objProject
' when none is held, saves each label's default text and sets the version/edition flag that
' several filters read. btnRun_Click resets the labels, runs the checks in a fixed order and puts
' each count in front of its label's text.
Imports System.Windows.Forms
Imports Microsoft.Office.Interop.MSProject
Public Class frmCheckSchedule
    ''' <summary>
    ''' Default label texts are saved at load so each run can restore them before adding counts;
    ''' without the reset a second run would show "3: 2: text".
    ''' </summary>
    Dim DefText_SummLog As String
    Dim DefText_MultiCal As String
    Dim DefText_ElapsedDur As String
    Dim DefText_SubProj As String
    Dim DefText_ExtLink As String
    Dim DefText_ManSched As String
    ''' <summary>
    ''' True only when Project's version number is 14 or above and the edition is Professional; it
    ''' decides whether filters also require Active = Yes.
    ''' </summary>
    Dim bProj10Pro As Boolean

    ''' <summary>
    ''' All checks reuse this one filter; the first FilterEdit call in each check creates or
    ''' overwrites it, so criteria from an earlier check never carry over.
    ''' </summary>
    Private Const FILTERNAME As String = "Obterel CP Check Schedule"
    Private Const sApp As String = "Critical Path Check Schedule"
    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click
170:    On Error GoTo ErrHandler
        'reset text
180:    lblSummLog.Text = DefText_SummLog
190:    lblMultiCal.Text = DefText_MultiCal
200:    lblElapsedDurs.Text = DefText_ElapsedDur
210:    lblSubProj.Text = DefText_SubProj
220:    lblExtLink.Text = DefText_ExtLink
230:    lblManSched.Text = DefText_ManSched

240:    btnRun.Enabled = False


        'count the number of summaries with predecessors/successors
280:    CheckStat("Checking for Summaries with Logic")
        ' Each check leaves "All Tasks" applied when it returns, so the next check starts from an
        ' unfiltered view.
        Dim lSummLog As Long
290:    lSummLog = check_SummLog()

        ' count the number of mulitple task calendars
300:    CheckStat("Checking for Multiple Calendars")
        Dim lMultiCals As Long
310:    lMultiCals = check_MultiCals()

        ' count number of tasks with elapsed durations
320:    CheckStat("Checking for Elapsed Durations")
        Dim lElapsedDurs As Long
330:    lElapsedDurs = check_ElapsedDurs()

        ' count number of subprojects
340:    CheckStat("Checking for Subprojects")
        Dim lSubProjs As Long
350:    lSubProjs = check_SubProjs()

        ' count number of external links
360:    CheckStat("Checking for External Links")
        Dim lExtLinks As Long
370:    lExtLinks = check_ExtLinks()

        ' count number of manually scheduled tasks
380:    CheckStat("Checking for Manually Scheduled Tasks")
        Dim lManScheds As Long
390:    lManScheds = check_ManSched()

400:    CheckStat("")
        'return counts where needed
410:    lblSummLog.Text = lSummLog & ": " & lblSummLog.Text
420:    lblMultiCal.Text = lMultiCals & ": " & lblMultiCal.Text
430:    lblElapsedDurs.Text = lElapsedDurs & ": " & lblElapsedDurs.Text
440:    lblSubProj.Text = lSubProjs & ": " & lblSubProj.Text
450:    lblExtLink.Text = lExtLinks & ": " & lblExtLink.Text
460:    lblManSched.Text = lManScheds & ": " & lblManSched.Text


470:    lblSummLog.Enabled = True
480:    lblMultiCal.Enabled = True
490:    lblElapsedDurs.Enabled = True
500:    lblSubProj.Enabled = True
510:    lblExtLink.Enabled = True
520:    lblManSched.Enabled = True
530:    btnRun.Enabled = True
540:    CheckStat("")
550:    ShowMessage("Check Completed. Please review the results")
560:    On Error GoTo 0
570:    Exit Sub
' Erl() reports the last numbered line reached, e.g. 310 if check_MultiCals failed. An exception
' rethrown by SafeFilter also lands here. Run is re-enabled, but the labels keep their default
' text with no counts.
ErrHandler:
580:    ShowError(Erl(), Err.Number & "-" & Err.Description, "btnRun_Click", "frmCheckSchedule", "")
590:    btnRun.Enabled = True

    End Sub

    Private Sub frmCheckSchedule_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If objProject Is Nothing Then
            ' Attaches to an already running Project instance; GetActiveObject throws if none is
            ' running.
            objProject = Runtime.InteropServices.Marshal.GetActiveObject("MSProject.Application")
        End If
        DefText_SummLog = lblSummLog.Text
        DefText_MultiCal = lblMultiCal.Text
        DefText_ElapsedDur = lblElapsedDurs.Text
        DefText_SubProj = lblSubProj.Text
        DefText_ExtLink = lblExtLink.Text
        DefText_ManSched = lblManSched.Text

        ' Version is a string such as "16.0", which CLng turns into 16. With the Professional
        ' edition that gives True; with any other edition it gives False.
        bProj10Pro = (CLng(objProject.Version) >= 14 AndAlso objProject.Edition = PjEditionType.pjEditionProfessional)
    End Sub

    Private Sub CheckStat(ByVal sStatus As String)
        'update the status strip
        tsslStatus.Text = " " & sStatus
        ' Refresh repaints the strip at once, because the checks run on the UI thread and would
        ' otherwise show no progress until they finish.
        StatusStrip.Refresh()
    End Sub

    ''' <summary>
    ''' With no argument this restores "All Tasks", so the user and the next check see an unfiltered
    ''' view. A filter that cannot be applied closes the form and ends the run with the error.
    ''' </summary>
    Private Sub SafeFilter(Optional ByVal sFilterName As String = "All Tasks")
        Try
            ' Focus is moved into the top pane's sheet only for Task Sheet or Gantt views; other
            ' views go straight to FilterApply, and if that fails the Catch below runs.
            If objProject.ActiveWindow.TopPane.View.Screen = PjViewScreen.pjTaskSheet _
          Or objProject.ActiveWindow.TopPane.View.Screen = PjViewScreen.pjGantt Then
                objProject.WindowActivate(, , True)
                objProject.SelectRow(0)
            End If
            objProject.FilterApply(sFilterName)
        Catch ex As Exception
            MsgBox("The utility failed to focus a task based view to filter your Project file, and is unable to continue. Please set the top pane of your project as a task based view and try again.", MsgBoxStyle.Critical, sApp)
            Me.Close()
            ' Rethrowing after Close lets the caller's error handler still see the failure and
            ' stop the run.
            Throw
        End Try
    End Sub

    Private Function check_SummLog() As Long
        ' count the number of tasks with predecessors/successors
        Dim lSummLogs As Long
        Dim tsk As Tasks
        lSummLogs = 0
        ' The criteria built are (Summary = Yes And Predecessors not empty) Or (Summary = Yes And
        ' Successors not empty). Parenthesis True on the third call starts the second group.
        objProject.FilterEdit(FILTERNAME, True, True, True, , , "Summary", , "equals", "Yes", , True, False)
        objProject.FilterEdit(FILTERNAME, True, , , , , , "Predecessors", "does not equal", "", "And", , False)
        objProject.FilterEdit(FILTERNAME, True, , , True, , , "Summary", "equals", "Yes", "Or", , False)
        objProject.FilterEdit(FILTERNAME, True, , , , , , "Successors", "does not equal", "", "And", , False)
        'activate the filter
        SafeFilter(FILTERNAME)
        ' SelectSheet selects every visible row, so ActiveSelection.Tasks holds exactly the
        ' filtered tasks. It is Nothing when no row matches, which leaves the count at 0.
        objProject.SelectSheet()
        tsk = objProject.ActiveSelection.Tasks
        If Not tsk Is Nothing Then
            lSummLogs = tsk.Count
        End If
        SafeFilter()
        Return lSummLogs
    End Function

    Private Function check_MultiCals() As Long
        Dim sCurrCal As String = ""
        Dim tsk As Tasks = Nothing
        sCurrCal = objProject.ActiveProject.Calendar.Name
        Dim lMultiCals As Long = 0
        ' Counts tasks whose calendar is neither "None" nor the project calendar. With a project
        ' calendar named "Standard", a task on "Night Shift" is counted and a task on "Standard"
        ' is not.
        objProject.FilterEdit(FILTERNAME, True, True, True, , , "Task Calendar", , "does not equal", "None", , False, False)
        objProject.FilterEdit(FILTERNAME, True, , , , , , "Task Calendar", "does not equal", sCurrCal, "And", , False)

        If bProj10Pro = True Then
            objProject.FilterEdit(FILTERNAME, True, , , , , , "Active", "equals", "Yes", "And", , False)
        End If

        'activate the filter
        SafeFilter(FILTERNAME)
        objProject.SelectSheet()
        tsk = objProject.ActiveSelection.Tasks
        If Not tsk Is Nothing Then
            lMultiCals = tsk.Count
        End If
        SafeFilter()
        Return lMultiCals
    End Function

    Private Function check_ElapsedDurs() As Long
        Dim tsk As Tasks = Nothing
        Dim lElapsedDurs As Long
        lElapsedDurs = 0
        ' Matches tasks whose Predecessors, Successors or Total Slack text contains the letter e.
        ' The parenthesised Actual Finish = NA group is ANDed with these conditions, so it limits
        ' the count to unfinished tasks.
        objProject.FilterEdit(FILTERNAME, True, True, True, , , "Predecessors", , "contains", "e", , False, False)
        objProject.FilterEdit(FILTERNAME, True, , , , , , "Successors", "contains", "e", "Or", , False)
        objProject.FilterEdit(FILTERNAME, True, , , , , , "Total Slack", "contains", "e", "Or", , False)
        objProject.FilterEdit(FILTERNAME, True, , , True, , , "Actual Finish", "equals", "NA", "And", , False)
        If bProj10Pro = True Then
            objProject.FilterEdit(FILTERNAME, True, , , , , , "Active", "equals", "Yes", "And", , False)
        End If
        'activate the filter
        SafeFilter(FILTERNAME)
        objProject.SelectSheet()
        tsk = objProject.ActiveSelection.Tasks
        If Not tsk Is Nothing Then
            lElapsedDurs = tsk.Count
        End If
        SafeFilter()
        Return lElapsedDurs
    End Function
    Private Function check_SubProjs() As Long
        ' count number of subprojects
        Dim lSubProjs As Long
        ' No filter is used here; the Subprojects collection is counted directly, so the view is
        ' left unchanged.
        lSubProjs = objProject.ActiveProject.Subprojects.Count
        Return lSubProjs
    End Function

    Private Function check_ExtLinks() As Long
        Dim tsk As Tasks = Nothing
        Dim lExtLinks As Long
        lExtLinks = 0
        ' Counts tasks flagged as External Task, which represent links to tasks in other project
        ' files.
        objProject.FilterEdit(FILTERNAME, True, True, True, , , "External Task", , "equals", "Yes", , False, False)
        'activate the filter
        SafeFilter(FILTERNAME)
        objProject.SelectSheet()
        tsk = objProject.ActiveSelection.Tasks
        If Not tsk Is Nothing Then
            lExtLinks = tsk.Count
        End If
        SafeFilter()
        Return lExtLinks
    End Function
    Private Function check_ManSched() As Long
        Dim tsk As Tasks = Nothing
        Dim lManScheds As Long
        lManScheds = 0
        ' Manually scheduled task check introduced in 2010
        If CLng(objProject.Version) >= 14 Then
            objProject.FilterEdit(FILTERNAME, True, True, True, , , "Task Mode", , "equals", "Manually Scheduled", , False, False)
            ' The edition is checked inline because this branch already requires version 14 or
            ' above, which makes it the same test as bProj10Pro.
            If objProject.Edition = PjEditionType.pjEditionProfessional Then
                objProject.FilterEdit(FILTERNAME, True, , , , , , "Active", "equals", "Yes", "And", , False)
            End If
            'activate the filter
            SafeFilter(FILTERNAME)
            objProject.SelectSheet()
            tsk = objProject.ActiveSelection.Tasks
            If Not tsk Is Nothing Then
                lManScheds = tsk.Count
            End If
        End If
        ' "All Tasks" is reapplied even on versions below 14, where no filter was built, so every
        ' check ends in the same view state.
        SafeFilter()
        Return lManScheds
    End Function
End Class
