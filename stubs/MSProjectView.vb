' Stand-in for Microsoft Project, written from the add-in's calls only: it is not a copy of the
' real program. This file is the task sheet the add-in works through: filters, sorting, the rows
' shown, the active cell and the selection.
'
' - The rows are the tasks the applied filter shows, in the sort order. They are worked out again
'   when a filter is applied, a sort or SummaryTasksShow is done, or a task is added or deleted;
'   not when the schedule is recalculated or a field is set, as in Project.
' - A filter is rows of field, test and value, each joined to the rows before by its operation
'   ("And"/"Or") from top to bottom; a row marked Parenthesis starts a new group, joined to the
'   groups before by its operation. Values are compared by the field's type: dates ("NA" is no
'   date), durations (in days when no unit is given), numbers, Yes/No, and text without case.
' - Summary rows show when they pass the filter themselves, or above a task that does when the
'   filter shows summary tasks; SummaryTasksShow(False) hides them all.
' - The active cell is a row and a field. Moving past the last row lands on the empty row below,
'   where there is no task.

Namespace Microsoft.Office.Interop.MSProject

    Partial Public Class Project
        Private ReadOnly mFilters As New Dictionary(Of String, Filter)(StringComparer.OrdinalIgnoreCase)
        Private mFilter As Filter
        Private mSortKeys As New List(Of (Field As FieldInfo, Ascending As Boolean))
        Private mSortOutline As Boolean = True
        Private mShowSummaryRows As Boolean = True
        Private mRows As New List(Of Task)
        Private mActiveRow, mSelectionFirst, mSelectionCount As Integer
        Private mActiveField As FieldInfo = Fields.ByName("Name")
        Friend CurrentViewName As String = "Gantt Chart"
        Friend CurrentTableName As String = "Entry"

        Friend Sub New()
            mFilters("All Tasks") = New Filter("All Tasks")
            AddBuiltInFilter("Active Tasks", "Active", "equals", "Yes")
            AddBuiltInFilter("Completed Tasks", "% Complete", "equals", "100")
            AddBuiltInFilter("Critical", "Total Slack", "is less than or equal to", "0")
            AddBuiltInFilter("Incomplete Tasks", "% Complete", "is less than", "100")
            AddBuiltInFilter("Late Tasks", "Total Slack", "is less than", "0")
            AddBuiltInFilter("Milestones", "Duration", "equals", "0")
            AddBuiltInFilter("Summary Tasks", "Summary", "equals", "Yes")
            mFilter = mFilters("All Tasks")
            mSortKeys.Add((Fields.ByName("ID"), True))
        End Sub

        Private Sub AddBuiltInFilter(name As String, fieldName As String, test As String, value As String)
            Dim filter As New Filter(name)
            filter.Rows.Add(New FilterRow(fieldName, test, value, "And", False))
            mFilters(name) = filter
        End Sub

        Public ReadOnly Property CurrentView As String
            Get
                Return CurrentViewName
            End Get
        End Property

        Public ReadOnly Property CurrentTable As String
            Get
                Return CurrentTableName
            End Get
        End Property

        ''' <summary>The built-in filters and every filter made with FilterEdit.</summary>
        Public ReadOnly Property TaskFilters As Filters
            Get
                Return New Filters(mFilters.Values.ToList())
            End Get
        End Property

        ' ---- Filters ----

        ''' <summary>
        ''' Create starts the filter afresh with its first row (FieldName); any other call adds the
        ''' row NewFieldName, joined by Operation, starting a new group when Parenthesis is set.
        ''' </summary>
        Friend Sub EditFilter(name As String, create As Boolean, overwriteExisting As Boolean, parenthesis As Boolean, fieldName As String,
                              newFieldName As String, test As String, value As Object, operation As String, showSummaryTasks As Object)
            Dim key = FilterKey(name)
            Dim filter As Filter = Nothing
            If create Then
                If mFilters.ContainsKey(key) AndAlso Not overwriteExisting Then Throw New InvalidOperationException("The filter """ & key & """ already exists.")
                filter = New Filter(key)
                filter.Rows.Add(New FilterRow(fieldName, test, value, "And", False))
                mFilters(key) = filter
            Else
                If Not mFilters.TryGetValue(key, filter) Then Throw New ArgumentException("There is no filter named """ & name & """.")
                If String.IsNullOrEmpty(newFieldName) Then Throw New NotSupportedException("Only new rows can be added to a filter here.")
                filter.Rows.Add(New FilterRow(newFieldName, test, value, operation, parenthesis))
            End If
            If showSummaryTasks IsNot Nothing Then filter.ShowSummaryTasks = CBool(showSummaryTasks)
        End Sub

        ''' <summary>Any case, with or without the menu's "&amp;": "&amp;All Tasks" is "All Tasks".</summary>
        Friend Sub ApplyFilter(name As String)
            If Not mFilters.TryGetValue(FilterKey(name), mFilter) Then Throw New ArgumentException("There is no filter named """ & name & """.")
            RefreshRows()
        End Sub

        Private Shared Function FilterKey(name As String) As String
            Return name.Replace("&", "").Trim()
        End Function

        ' ---- Sorting and the rows shown ----

        Friend Sub SortRows(keys As String(), ascending As Boolean(), outline As Boolean)
            Dim sortKeys As New List(Of (Field As FieldInfo, Ascending As Boolean))
            For i = 0 To keys.Length - 1
                If Not String.IsNullOrEmpty(keys(i)) Then sortKeys.Add((Fields.ByName(keys(i)), ascending(i)))
            Next
            mSortKeys = sortKeys
            mSortOutline = outline
            RefreshRows()
        End Sub

        Friend Sub ShowSummaryRows(show As Boolean)
            mShowSummaryRows = show
            RefreshRows()
        End Sub

        ''' <summary>Works the rows out again; the active task stays active when it is still shown.</summary>
        Friend Sub RefreshRows()
            Dim active = ActiveTask()
            Dim shown As New HashSet(Of Task)(TaskList.Where(Function(t) mFilter.Shows(t)))
            If mFilter.ShowSummaryTasks Then
                For Each task In shown.ToList()
                    Dim parent = task.Parent
                    While parent IsNot Nothing
                        shown.Add(parent)
                        parent = parent.Parent
                    End While
                Next
            End If
            Dim ordered As New List(Of Task)
            If mSortOutline Then
                AddSorted(TaskList.ToLookup(Function(t) t.Parent), Nothing, ordered)
            Else
                ordered.AddRange(TaskList)
                ordered.Sort(AddressOf CompareRows)
            End If
            mRows = ordered.Where(Function(t) shown.Contains(t) AndAlso (mShowSummaryRows OrElse Not t.HasChildren)).ToList()
            MoveTo(Math.Max(0, mRows.IndexOf(active)))
        End Sub

        Private Sub AddSorted(children As ILookup(Of Task, Task), parent As Task, ordered As List(Of Task))
            Dim group = children(parent).ToList()
            group.Sort(AddressOf CompareRows)
            For Each task In group
                ordered.Add(task)
                AddSorted(children, task, ordered)
            Next
        End Sub

        Private Function CompareRows(a As Task, b As Task) As Integer
            For Each key In mSortKeys
                Dim order = Fields.Compare(key.Field, a.GetValue(key.Field), b.GetValue(key.Field))
                If order <> 0 Then Return If(key.Ascending, order, -order)
            Next
            Return a.Index.CompareTo(b.Index)
        End Function

        ' ---- Active cell and selection ----

        Friend Function ActiveTask() As Task
            Return If(mActiveRow < mRows.Count, mRows(mActiveRow), Nothing)
        End Function

        Friend Function ActiveText() As String
            Dim task = ActiveTask()
            Return If(task Is Nothing, "", Fields.Text(mActiveField, task.GetValue(mActiveField)))
        End Function

        ''' <summary>Nothing when no row is selected.</summary>
        Friend Function SelectedTasks() As Tasks
            If mSelectionCount = 0 Then Return Nothing
            Return New Tasks(mRows.GetRange(mSelectionFirst, mSelectionCount))
        End Function

        Friend Sub SelectAllRows()
            mActiveRow = 0
            mSelectionFirst = 0
            mSelectionCount = mRows.Count
        End Sub

        ''' <summary>Makes a row active and selects it alone; past the last row is the empty row.</summary>
        Friend Sub MoveTo(row As Integer)
            mActiveRow = Math.Max(0, Math.Min(row, mRows.Count))
            mSelectionFirst = mActiveRow
            mSelectionCount = If(mActiveRow < mRows.Count, 1, 0)
        End Sub

        Friend Sub MoveBy(rows As Integer, Optional fieldName As String = Nothing)
            If fieldName IsNot Nothing Then mActiveField = Fields.ByName(fieldName)
            MoveTo(mActiveRow + rows)
        End Sub

        Friend Function FindRow(fieldName As String, test As String, value As Object) As Boolean
            Dim condition As New FilterRow(fieldName, test, value, "And", False)
            For offset = 1 To mRows.Count
                Dim row = (mActiveRow + offset) Mod mRows.Count
                If condition.Passes(mRows(row)) Then
                    mActiveField = condition.Field
                    MoveTo(row)
                    Return True
                End If
            Next
            Return False
        End Function
    End Class

    Public Class Filters
        Implements IEnumerable

        Private ReadOnly mList As List(Of Filter)

        Friend Sub New(list As List(Of Filter))
            mList = list
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    Public Class Filter
        Public ReadOnly Property Name As String
        Friend ReadOnly Rows As New List(Of FilterRow)
        Friend ShowSummaryTasks As Boolean

        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        ''' <summary>Rows join top to bottom within a group, and groups one after another; no rows shows every task.</summary>
        Friend Function Shows(task As Task) As Boolean
            Dim result = True, resultOperation = "and", group = True
            For i = 0 To Rows.Count - 1
                Dim passes = Rows(i).Passes(task)
                If i = 0 Then
                    group = passes
                ElseIf Rows(i).StartsGroup Then
                    result = Join(result, resultOperation, group)
                    resultOperation = Rows(i).Operation
                    group = passes
                Else
                    group = Join(group, Rows(i).Operation, passes)
                End If
            Next
            Return Join(result, resultOperation, group)
        End Function

        Private Shared Function Join(a As Boolean, operation As String, b As Boolean) As Boolean
            Return If(operation = "or", a Or b, a And b)
        End Function
    End Class

    Friend Class FilterRow
        Friend ReadOnly Field As FieldInfo
        Friend ReadOnly Test As String
        Friend ReadOnly Operation As String
        Friend ReadOnly StartsGroup As Boolean
        Private ReadOnly mValueText As String
        Private ReadOnly mValue As Object

        Friend Sub New(fieldName As String, test As String, value As Object, operation As String, startsGroup As Boolean)
            Field = Fields.ByName(fieldName)
            Me.Test = test.Trim().ToLowerInvariant()
            Me.Operation = If(operation, "and").Trim().ToLowerInvariant()
            If Me.Operation <> "and" AndAlso Me.Operation <> "or" Then Throw New ArgumentException("Unknown filter operation """ & operation & """.")
            Me.StartsGroup = startsGroup
            mValueText = If(value Is Nothing, "", CStr(value))
            Select Case Me.Test
                Case "contains", "does not contain"
                Case "equals", "does not equal", "is greater than", "is greater than or equal to", "is less than", "is less than or equal to"
                    mValue = Fields.Parse(Field, mValueText)
                Case Else
                    Throw New ArgumentException("Unknown filter test """ & test & """.")
            End Select
        End Sub

        Friend Function Passes(task As Task) As Boolean
            Dim actual = task.GetValue(Field)
            Select Case Test
                Case "contains" : Return Fields.Text(Field, actual).IndexOf(mValueText, StringComparison.OrdinalIgnoreCase) >= 0
                Case "does not contain" : Return Fields.Text(Field, actual).IndexOf(mValueText, StringComparison.OrdinalIgnoreCase) < 0
            End Select
            Dim order = Fields.Compare(Field, actual, mValue)
            Select Case Test
                Case "equals" : Return order = 0
                Case "does not equal" : Return order <> 0
                Case "is greater than" : Return order > 0
                Case "is greater than or equal to" : Return order >= 0
                Case "is less than" : Return order < 0
                Case Else : Return order <= 0
            End Select
        End Function
    End Class

End Namespace
