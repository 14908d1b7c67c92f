' Stand-in for Microsoft Project, written from the add-in's calls only: it is not a copy of the
' real program. This file works out the schedule (CalculateAll): a critical-path pass on one
' calendar, Monday to Friday, 8 working hours (480 minutes) a day, no holidays.
'
' - Early dates go forward from the project start along FS, SS, FF and SF links with their lags;
'   late finishes go backward from the project finish (the latest early finish). Total Slack is
'   late finish minus early finish, negative when the task is late.
' - A link on a summary task applies to each of its subtasks. Summary tasks span their subtasks.
' - Constraints: Start No Earlier Than and Finish No Earlier Than hold the early dates back; Must
'   Start On and Must Finish On fix them; Start No Later Than, Finish No Later Than and the must
'   constraints limit the late finish, as a deadline does: a task that cannot meet one is not
'   moved, it gets negative slack. As Late As Possible is scheduled as soon as possible. The
'   task calendar is only a name: every task works on the one calendar.
' - An actual start or finish fixes that date. A manually scheduled task stays where it was put.
'   % Complete does not move anything.
' - Dates: a task's Start is its first working day and its Finish its last; a milestone (no
'   duration) finishes on the day it starts; a plain FS link starts the successor on the next
'   working day after the predecessor's finish.

Namespace Microsoft.Office.Interop.MSProject

    ''' <summary>
    ''' Times are points in working minutes counted from 1/1/0001, a Monday: working day n starts
    ''' at point 480 * n. Point 480 * n is also where working day n - 1 ends, so finishes are read
    ''' back one minute.
    ''' </summary>
    Friend NotInheritable Class WorkCalendar
        Private Const PerDay As Long = Durations.MinutesPerDay

        Friend Shared Function WorkdaysBefore(day As Date) As Long
            Dim days As Long = (day.Date - Date.MinValue).Days
            Return (days \ 7) * 5 + Math.Min(days Mod 7, 5)
        End Function

        Friend Shared Function WorkdayDate(workday As Long) As Date
            Return Date.MinValue.AddDays((workday \ 5) * 7 + workday Mod 5)
        End Function

        ''' <summary>The start of the day, or of the next working day when the day is not one.</summary>
        Friend Shared Function StartPoint(day As Date) As Long
            Return WorkdaysBefore(day) * PerDay
        End Function

        ''' <summary>The end of the day (of the working day before, when it is not one); for a milestone, that day's start.</summary>
        Friend Shared Function FinishPoint(day As Date, milestone As Boolean) As Long
            Return (WorkdaysBefore(day.AddDays(1)) - If(milestone, 1, 0)) * PerDay
        End Function

        Friend Shared Function StartDate(point As Long) As Date
            Return WorkdayDate(point \ PerDay)
        End Function

        Friend Shared Function FinishDate(point As Long, milestone As Boolean) As Date
            Return WorkdayDate(If(milestone, point, point - 1) \ PerDay)
        End Function

        ''' <summary>
        ''' Moves a point by a link's lag, forward (direction 1) or back (-1). An elapsed lag counts
        ''' calendar time from the moment the point stands for, a working day running 8:00 to 16:00;
        ''' fromFinish reads a point at the start of a day as the end of the day before.
        ''' </summary>
        Friend Shared Function Shift(point As Long, link As Link, direction As Integer, fromFinish As Boolean) As Long
            If Not link.Elapsed Then Return point + direction * link.Lag
            Dim workday = point \ PerDay, minutes = point Mod PerDay
            If fromFinish AndAlso minutes = 0 Then
                workday -= 1
                minutes = PerDay
            End If
            Dim moment = WorkdayDate(workday).AddHours(8).AddMinutes(minutes + direction * link.Lag)
            Dim dayStart = StartPoint(moment.Date)
            If moment.DayOfWeek = DayOfWeek.Saturday OrElse moment.DayOfWeek = DayOfWeek.Sunday Then Return dayStart
            Return dayStart + CLng(Math.Max(0, Math.Min(PerDay, (moment - moment.Date.AddHours(8)).TotalMinutes)))
        End Function
    End Class

    Partial Public Class Project

        ''' <summary>A link between two tasks that are not summaries; Other is the task at the far end.</summary>
        Private Structure Edge
            Dim Other As Task
            Dim Link As Link
        End Structure

        Friend Sub Calculate()
            Dim leaves = TaskList.Where(Function(t) Not t.HasChildren).ToList()
            Dim predecessors = leaves.ToDictionary(Function(t) t, Function(t) New List(Of Edge))
            Dim successors = leaves.ToDictionary(Function(t) t, Function(t) New List(Of Edge))
            For Each task In TaskList
                For Each link In task.Links
                    For Each before In link.Predecessor.Leaves()
                        For Each after In task.Leaves().Where(Function(t) t IsNot before)
                            predecessors(after).Add(New Edge With {.Other = before, .Link = link})
                            successors(before).Add(New Edge With {.Other = after, .Link = link})
                        Next
                    Next
                Next
            Next

            ' Each task after all of its predecessors.
            Dim waiting = leaves.ToDictionary(Function(t) t, Function(t) predecessors(t).Count)
            Dim order = leaves.Where(Function(t) waiting(t) = 0).ToList()
            For i = 0 To leaves.Count - 1
                If i >= order.Count Then
                    Throw New InvalidOperationException("The links go round in a loop through task " & leaves.First(Function(t) waiting(t) > 0).Index & ".")
                End If
                For Each edge In successors(order(i))
                    waiting(edge.Other) -= 1
                    If waiting(edge.Other) = 0 Then order.Add(edge.Other)
                Next
            Next

            Dim projectStartPoint = WorkCalendar.StartPoint(ProjectStart)
            For Each task In order
                ScheduleForward(task, projectStartPoint, predecessors(task))
            Next
            Dim projectFinishPoint = leaves.Select(Function(t) t.EarlyFinish).DefaultIfEmpty(projectStartPoint).Max()
            For i = order.Count - 1 To 0 Step -1
                ScheduleBackward(order(i), projectFinishPoint, successors(order(i)))
            Next
            For Each summary In TaskList.Where(Function(t) t.HasChildren)
                Dim subtasks = summary.Leaves().ToList()
                summary.EarlyStart = subtasks.Min(Function(t) t.EarlyStart)
                summary.EarlyFinish = subtasks.Max(Function(t) t.EarlyFinish)
                summary.LateFinishAt = subtasks.Max(Function(t) t.LateFinishAt)
                summary.Minutes = summary.EarlyFinish - summary.EarlyStart
            Next
        End Sub

        Private Shared Sub ScheduleForward(task As Task, projectStartPoint As Long, links As List(Of Edge))
            Dim start = projectStartPoint
            If task.IsManual Then
                start = task.EarlyStart
            Else
                For Each edge In links
                    Dim before = edge.Other
                    Select Case edge.Link.Type
                        Case "FS" : start = Math.Max(start, WorkCalendar.Shift(before.EarlyFinish, edge.Link, 1, True))
                        Case "SS" : start = Math.Max(start, WorkCalendar.Shift(before.EarlyStart, edge.Link, 1, False))
                        Case "FF" : start = Math.Max(start, WorkCalendar.Shift(before.EarlyFinish, edge.Link, 1, True) - task.Minutes)
                        Case "SF" : start = Math.Max(start, WorkCalendar.Shift(before.EarlyStart, edge.Link, 1, False) - task.Minutes)
                    End Select
                Next
                If task.ConstraintOn.HasValue Then
                    Dim startOn = WorkCalendar.StartPoint(task.ConstraintOn.Value)
                    Dim finishOn = WorkCalendar.FinishPoint(task.ConstraintOn.Value, task.Minutes = 0)
                    Select Case task.Constraint
                        Case 2 : start = startOn                                          ' Must Start On
                        Case 3 : start = finishOn - task.Minutes                          ' Must Finish On
                        Case 4 : start = Math.Max(start, startOn)                         ' Start No Earlier Than
                        Case 6 : start = Math.Max(start, finishOn - task.Minutes)         ' Finish No Earlier Than
                    End Select
                End If
            End If
            If task.ActualStartOn.HasValue Then start = WorkCalendar.StartPoint(task.ActualStartOn.Value)
            Dim finish = start + task.Minutes
            If task.ActualFinishOn.HasValue Then
                finish = WorkCalendar.FinishPoint(task.ActualFinishOn.Value, task.Minutes = 0)
                If Not task.ActualStartOn.HasValue Then start = finish - task.Minutes
            End If
            task.EarlyStart = start
            task.EarlyFinish = finish
        End Sub

        Private Shared Sub ScheduleBackward(task As Task, projectFinishPoint As Long, links As List(Of Edge))
            Dim finish = projectFinishPoint
            For Each edge In links
                Dim after = edge.Other
                Dim lateStart = after.LateFinishAt - after.Minutes
                Select Case edge.Link.Type
                    Case "FS" : finish = Math.Min(finish, WorkCalendar.Shift(lateStart, edge.Link, -1, False))
                    Case "SS" : finish = Math.Min(finish, WorkCalendar.Shift(lateStart, edge.Link, -1, False) + task.Minutes)
                    Case "FF" : finish = Math.Min(finish, WorkCalendar.Shift(after.LateFinishAt, edge.Link, -1, True))
                    Case "SF" : finish = Math.Min(finish, WorkCalendar.Shift(after.LateFinishAt, edge.Link, -1, True) + task.Minutes)
                End Select
            Next
            Dim milestone = task.Minutes = 0
            If task.ConstraintOn.HasValue Then
                Select Case task.Constraint
                    Case 2, 5 : finish = Math.Min(finish, WorkCalendar.StartPoint(task.ConstraintOn.Value) + task.Minutes)  ' Must Start On, Start No Later Than
                    Case 3, 7 : finish = Math.Min(finish, WorkCalendar.FinishPoint(task.ConstraintOn.Value, milestone))      ' Must Finish On, Finish No Later Than
                End Select
            End If
            If task.DeadlineOn.HasValue Then finish = Math.Min(finish, WorkCalendar.FinishPoint(task.DeadlineOn.Value, milestone))
            task.LateFinishAt = finish
        End Sub

    End Class

End Namespace
