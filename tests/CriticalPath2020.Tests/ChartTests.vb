Imports System.IO

''' <summary>
''' Runs from the main window on Data/Paths.txt: event EV-1 (UID 6), five working days late against
''' its target, is driven by Pour foundation and Erect frame (path 1, -5 days) and by Order and
''' Fit windows (path 2, -2 days); Permit approval, started and unfinished, feeds path 1's first
''' task with a day to spare.
''' </summary>
Public Class ChartTests

    ''' <summary>
    ''' Reads a chart that the run saved into the host's folder as its lines, which the assertions
    ''' below match as tab-separated records such as Cell, Connect and DateLine.
    ''' </summary>
    Private Shared Function Chart(ByVal oHost As TestHost, ByVal sName As String) As String()
        Return File.ReadAllLines(Path.Combine(oHost.Folder, sName))
    End Function

    ''' <summary>
    ''' Returns the text of every Cell line whose third tab field equals the column, in file order:
    ''' a line "Cell&lt;TAB&gt;r&lt;TAB&gt;6&lt;TAB&gt;Erect frame" gives "Erect frame" for column 6
    ''' and nothing for column 1.
    ''' </summary>
    Private Shared Function Rows(ByVal sChart() As String, ByVal iColumn As Integer) As String()
        Return sChart.Where(Function(l) l.StartsWith("Cell") AndAlso l.Split(ControlChars.Tab)(2) = CStr(iColumn)).Select(Function(l) l.Split(ControlChars.Tab)(3)).ToArray()
    End Function

    <Fact>
    Public Sub RunOneEventChartsItsTwoPaths()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            oHost.InstallMilestones()
            Dim frm = oHost.ShowMain()
            frm.txtMilestoneID.Text = "EV-1"
            ' The click runs the whole chart job before it returns, so the chart file and the
            ' project's fields can be checked straight after it.
            frm.btnRun.PerformClick()

            ' The chart is named after the event ID typed in, with the .mlj extension.
            Dim sChart = Chart(oHost, "EV-1.mlj")
            ' Column 6 lists path 1 first, from its in-progress predecessor to the event. Path 2's
            ' two tasks follow without the event, because path 2 joins path 1 there.
            Assert.Equal({"Permit approval", "Pour foundation", "Erect frame", "Building weathertight", "Order windows", "Fit windows"}, Rows(sChart, 6))
            ' Column 1 repeats each path's slack on every row of that path, so the event's row
            ' carries path 1's -5 days and path 2's rows carry -2 days.
            Assert.Equal({"-5 days", "-5 days", "-5 days", "-5 days", "-2 days", "-2 days"}, Rows(sChart, 1))
            Assert.Equal({"1 day", "10 days", "10 days", "0 days", "5 days", "12 days"}, Rows(sChart, 5))
            ' Each path row follows the one before, path 1 opening with its first task's in-progress
            ' predecessor, and path 2 joins path 1 at the event.
            Assert.Equal({"Connect	1	2	2	1", "Connect	2	2	3	1", "Connect	3	2	4	1", "Connect	5	2	6	1", "Connect	6	2	4	1"},
                         sChart.Where(Function(l) l.StartsWith("Connect")))
            Assert.Contains("DateLine	2/1/2027	Target", sChart)
            Assert.Contains("Title1	CRITICAL PATHS TO EV-1", sChart)
            ' A single successful run shows no message box; only the list run below ends with a
            ' completion message.
            Assert.Empty(oHost.Messages)

            ' The path tags stay in the empty field; the event's constraint and the schedule are
            ' put back.
            Dim oTasks = objProject.ActiveProject.Tasks
            ' Tags for UIDs 2 to 9 in Text20: the event gets both paths' tags joined by a comma,
            ' and UID 9, Permit approval, is tagged P1, unlike
            ' IdentifyPathsTagsTheDrivingTasksForACaller, where IdentifyPaths alone leaves UID 9
            ' blank and gives the event only P1.
            Assert.Equal({"P1", "P1", "P2", "P2", "P1,P2", "", "", "P1"},
                         {2, 3, 4, 5, 6, 7, 8, 9}.Select(Function(u) oTasks.UniqueID(u).GetField(objProject.FieldNameToFieldConstant("Text20"))))
            ' 0 is Project's As Soon As Possible constraint type.
            Assert.Equal(0, CInt(oTasks.UniqueID(6).ConstraintType))
            ' The run leaves the project with the nine tasks it loaded.
            Assert.Equal(9, oTasks.Count)
            ' The Run button is enabled again once the run returns, ready for the next one.
            Assert.True(frm.btnRun.Enabled)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ExportOptionsWriteTheMasterDescriptionsAndPathDetails()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            ' These two switches make the run also write a master description chart and one detail
            ' chart per path, each named from the event ID.
            oHost.SetProfile("optMD", "True")
            oHost.SetProfile("optPD", "True")
            ' Custom column 1 takes the heading Event, and its values come from each task's Text1
            ' field.
            oHost.SetProfile("fldCustCol1Name", "Event")
            oHost.SetProfile("cbCustCol1Field", "Text1")
            oHost.InstallMilestones()
            Dim frm = oHost.ShowMain()
            frm.txtMilestoneID.Text = "EV-1"
            frm.btnRun.PerformClick()

            ' The master chart's column 6 has one upper-cased problem line per path. Path 1's
            ' immediate cause is its in-progress predecessor, Permit approval; path 2's is its own
            ' first task.
            Assert.Equal({"PROBLEM: ERECT FRAME NEEDED : 1/29/2027, PROJECTED : 2/5/2027. IMMEDIATE CAUSE IS PERMIT APPROVAL",
                          "PROBLEM: ORDER WINDOWS NEEDED : 1/13/2027, PROJECTED : 1/15/2027. IMMEDIATE CAUSE IS ORDER WINDOWS"},
                         Rows(Chart(oHost, "EV-1 Master Detail.mlj"), 6))
            Dim sDetail = Chart(oHost, "EV-1 Path 1 Detail.mlj")
            ' The custom column becomes column 3 of the detail chart, under the heading Event.
            Assert.Contains("Column	3		Event	", sDetail)
            ' Path 1's detail has four rows, and only the fourth, the event's row, has a Text1
            ' value.
            Assert.Equal({"", "", "", "EV-1"}, Rows(sDetail, 3))
            ' Path 2's detail holds only its own two tasks, not the event it joins.
            Assert.Equal({"Order windows", "Fit windows"}, Rows(Chart(oHost, "EV-1 Path 2 Detail.mlj"), 6))
            ' The main chart is still written alongside the extra ones.
            Assert.True(File.Exists(Path.Combine(oHost.Folder, "EV-1.mlj")))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ProgressThatIsNoNumberIsChartedAsNone()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            ' Progress is taken from the Text5 field, read as text, instead of from percent
            ' complete.
            oHost.SetProfile("cbProgressType", "Text5")
            oHost.SetProfile("ckPercCompText", "True")
            oHost.InstallMilestones()
            ' UID 9, Permit approval, gets text that is not a number, and UID 2, Pour foundation,
            ' gets 40.
            objProject.ActiveProject.Tasks.UniqueID(9).SetField(objProject.FieldNameToFieldConstant("Text5"), "half")
            objProject.ActiveProject.Tasks.UniqueID(2).SetField(objProject.FieldNameToFieldConstant("Text5"), "40")
            Dim frm = oHost.ShowMain()
            frm.txtMilestoneID.Text = "EV-1"
            frm.btnRun.PerformClick()

            ' Each name shows its progress in brackets. The unparsable text gives 0%, and so does
            ' Erect frame, whose Text5 is empty.
            Assert.Equal({"Permit approval (0%)", "Pour foundation (40%)", "Erect frame (0%)"}, Rows(Chart(oHost, "EV-1.mlj"), 6).Take(3))
            ' Progress text that is not a number brings up no error form.
            Assert.Empty(oHost.FormsShown.Where(Function(s) s = "frmError"))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RunAUidListChartsEachItem()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            oHost.InstallMilestones()
            Directory.CreateDirectory(Path.Combine(oHost.Folder, "OBTEREL Tools", "CP Lists"))
            ' The list file holds one list per line, written as name|UID|comma-separated items.
            ' Weekly charts UIDs 1, 6 and 8; Done names UID 1 twice.
            File.WriteAllText(Path.Combine(oHost.Folder, "OBTEREL Tools", "CP Lists", "CP_List_Default Profile.txt"), "Weekly|UID|1,6,8" & vbCrLf & "Done|UID|1,1")
            ' The remembered selection makes the form open with Weekly chosen, and a chosen list
            ' disables the single-ID box.
            SaveSetting("CriticalPath2020", "Profiles\Default Profile", "LastListSelected", "Weekly")
            Dim frm = oHost.ShowMain()
            Assert.Equal("Weekly", frm.cbLists.Text)
            Assert.False(frm.txtMilestoneID.Enabled)
            ' This view is the one the run must restore.
            objProject.ViewApply("Task Sheet")
            frm.btnRun.PerformClick()

            ' The finished first item is passed over; the view the run began in is put back.
            Assert.Equal({"The entered Event ID [1] is completed, a summary task, or has no predecessors.",
                          "Process complete! Please check your save location to see the charts produced."}, oHost.Messages)
            ' Each charted item gets its own file, named by its UID. The refusal for UID 1 and the
            ' single completion message above come once for the whole list, not once per chart.
            Assert.Contains("Building weathertight", Rows(Chart(oHost, "6.mlj"), 6))
            Assert.Contains("Handover", Rows(Chart(oHost, "8.mlj"), 6))
            Assert.Equal("Task Sheet", objProject.ActiveProject.CurrentView)
            ' A list whose every item is passed over leaves the view the user chose since.
            objProject.ViewApply("Tracking Gantt")
            ' Done lists only the finished UID 1, so nothing is charted.
            frm.cbLists.Text = "Done"
            frm.btnRun.PerformClick()
            Assert.Equal("Tracking Gantt", objProject.ActiveProject.CurrentView)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RunRefusesWhatItCannotChart()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            oHost.InstallMilestones()
            Dim frm = oHost.ShowMain()
            ' Five refused runs follow one another, each giving one message in click order; what
            ' one step enters stays in place for the next.
            frm.txtMilestoneID.Text = ""
            frm.btnRun.PerformClick()
            frm.cbEventType.Text = "ID"
            frm.txtMilestoneID.Text = "six"
            frm.btnRun.PerformClick()
            frm.cbEventType.Text = "Unique ID"
            frm.txtMilestoneID.Text = "1"
            frm.btnRun.PerformClick()
            ' The ID 1 from the step before is still entered, yet the template message is the one
            ' that comes, so the template is checked before the event.
            frm.cbTemplate.Text = "Select the Chart Template"
            frm.btnRun.PerformClick()
            ' A template folder without the description template
            Dim sBare = Path.Combine(oHost.Folder, "bare")
            Directory.CreateDirectory(sBare)
            File.Copy(Path.Combine(oHost.Templates, "CriticalPath.MTP"), Path.Combine(sBare, "CriticalPath.MTP"))
            ' A template folder holding only CriticalPath.MTP is refused as invalid settings, even
            ' though 6 is a valid event.
            oHost.SetProfile("fldTemplateLocation", sBare)
            frm.cbTemplate.Text = "CriticalPath"
            frm.txtMilestoneID.Text = "6"
            frm.btnRun.PerformClick()
            Assert.Equal({"Please enter a value",
                          "Please enter a valid ID",
                          "The entered Event ID [1] is completed, a summary task, or has no predecessors.",
                          "The Milestones Professional Template selected is not available",
                          "Settings Invalid. The Milestones Professional Template location entered is not valid or does not contain the necessary template files required"}, oHost.Messages)
            ' None of the refused runs writes a chart.
            Assert.Empty(Directory.GetFiles(oHost.Folder, "*.mlj"))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub IdentifyPathsTagsTheDrivingTasksForACaller()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            ' The path finder used without the main window: the event task and the path count are
            ' set before IdentifyPaths is called.
            Dim oPaths As New clsCPInterface
            oPaths.MilestoneTask = objProject.ActiveProject.Tasks.UniqueID(6)
            oPaths.NumPaths = 2
            oPaths.IdentifyPaths()

            Dim oTasks = objProject.ActiveProject.Tasks
            ' Only the tasks on the two paths are tagged; the extra tags seen after a full chart
            ' run are not made here.
            Assert.Equal({"P1", "P1", "P2", "P2", "P1", "", "", ""},
                         {2, 3, 4, 5, 6, 7, 8, 9}.Select(Function(u) oTasks.UniqueID(u).GetField(objProject.FieldNameToFieldConstant("Text20"))))
            ' The event's constraint is back to 0, and no task is left added.
            Assert.Equal(0, CInt(oTasks.UniqueID(6).ConstraintType))
            Assert.Equal(9, oTasks.Count)
            ' A successful IdentifyPaths shows no message.
            Assert.Empty(oHost.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub IdentifyPathsPutsTheScheduleBackWhenItStopsShort()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            Dim oTasks = objProject.ActiveProject.Tasks
            Dim oEvent = oTasks.UniqueID(6)
            ' The event starts with a Start No Earlier Than constraint, 4 in Project's numbering.
            ' Each stopped call can then be checked to have put it back.
            oEvent.ConstraintType = "Start No Earlier Than"
            oEvent.ConstraintDate = "1/4/2027"
            Dim oPaths As New clsCPInterface
            oPaths.MilestoneTask = oEvent
            oPaths.NumPaths = 2

            ' An empty field the project does not know fails before the constraint is read.
            oHost.SetProfile("cbEmptyField", "Nonsense")
            oPaths.IdentifyPaths()
            ' The constraint is unchanged, because the failure comes before it is touched.
            Assert.Equal(4, CInt(oEvent.ConstraintType))

            ' A manually scheduled major event stops the run after the release.
            oHost.SetProfile("cbEmptyField", "Text20")
            oTasks.UniqueID(8).SetField(objProject.FieldNameToFieldConstant("Task Mode"), "Manually Scheduled")
            oPaths.IdentifyPaths()
            ' The constraint had been released before the stop, and the call has undone that, so
            ' the event is back to 4.
            Assert.Equal(4, CInt(oEvent.ConstraintType))

            ' Once it is automatic again, a target twenty years out leaves no task behind it.
            oTasks.UniqueID(8).SetField(objProject.FieldNameToFieldConstant("Task Mode"), "Auto Scheduled")
            ' A baseline finish far beyond the projected dates leaves no driving path, which gives
            ' the no-path message.
            oEvent.SetField(objProject.FieldNameToFieldConstant("Baseline Finish"), "1/4/2060")
            oPaths.IdentifyPaths()
            Assert.Equal(4, CInt(oEvent.ConstraintType))
            ' The constraint date is restored as well as the type.
            Assert.Equal(#1/4/2027#, CDate(oEvent.ConstraintDate))
            Assert.Equal(9, oTasks.Count)
            ' Over the three calls, the error form opens just once, and the two messages below
            ' come in call order.
            Assert.Equal({"frmError"}, oHost.FormsShown)
            Assert.Equal({"Cannot remove constraints/deadlines on major event tasks that are manually scheduled. Please see Common Error #5 for more information on this error. Process will now end.",
                          "No Critical Path Found for [" & sMSID & "]"}, oHost.Messages)
        End Using
    End Sub

End Class
