' Stand-in for Microsoft Project, written from the add-in's calls only: it is not a copy of the
' real program. This file holds the project's tasks: reading a schedule file, the Task and Tasks
' objects, links, and the fields, known by name or number and shown as Project shows them.
'
' Schedule file (FileOpen), tab-delimited text as Project's own text export writes it:
' - The first line names a field for each column ("Unique ID", "Name", "Duration", "Start",
'   "Predecessors", "Outline Level", "Constraint Type", "Constraint Date", "Deadline",
'   "Actual Start", "Actual Finish", "% Complete", "Physical % Complete", "Text1".."Text30",
'   "Number1".."Number20", "Flag1".."Flag20", "Date1".."Date10", "Start1".."Start10",
'   "Finish1".."Finish10", "Baseline Start", "Baseline Finish", "Baseline1 Start".."Baseline10
'   Finish", "Task Calendar", "Task Mode", "External Task", "Active"), in any case and with or
'   without spaces. A field's alias follows its name in brackets, "Text1 (Event Code)", and
'   CustomFieldGetName returns it.
' - Each following line is one task, in ID order. Missing columns and empty cells leave the
'   default (no text, 0, "NA" for dates, Task Calendar "None", Active "Yes"); "NA" is no date.
'   Columns of calculated fields (ID, Finish, Total Slack, Successors, ...) are ignored.
' - Durations and lags: "5 days", "5d", "0", "4 hrs", "2 wks" (working time, days when no unit is
'   given); lags with a leading "e", such as "2ed", are elapsed (calendar) time.
' - Predecessors name tasks by ID: "3,4SS+2d,5FS-1d".
' - Outline Level: a task followed by a deeper task is a summary task over the deeper tasks.
' - Start: the date a task is placed on; it makes no constraint. The project starts on the earliest
'   Start in the file (today when there is none); auto-scheduled tasks are then moved by
'   CalculateAll, while a manually scheduled task stays on its Start.
' - Unique ID: missing ones are numbered after the highest one given.

Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.MSProject

    Partial Public Class Project
        Friend ReadOnly TaskList As New List(Of Task)
        Friend ReadOnly FieldAliases As New Dictionary(Of Integer, String)
        Friend ReadOnly Formulas As New Dictionary(Of Integer, String)
        Friend ProjectStart As Date = Date.Today

        Public ReadOnly Property Tasks As Tasks
            Get
                Return New Tasks(TaskList, Me)
            End Get
        End Property

        ''' <summary>Days, as DurationFormat takes units.</summary>
        Public ReadOnly Property DefaultDurationUnits As Integer = Durations.Days
        Public ReadOnly Property Calendar As New Calendar()
        Public ReadOnly Property Subprojects As New Subprojects()

        Friend Shared Function Load(path As String) As Project
            Dim lines = File.ReadAllLines(path).Where(Function(l) l.Trim() <> "").ToArray()
            If lines.Length = 0 Then Throw New InvalidDataException(path & " is empty.")
            Dim project As New Project()
            Dim columns As New List(Of FieldInfo)
            For Each header In lines(0).Split(ControlChars.Tab)
                Dim withAlias = Regex.Match(header.Trim(), "^(.+?)\s*\((.+)\)$")
                Dim field = Fields.ByName(If(withAlias.Success, withAlias.Groups(1).Value, header))
                If withAlias.Success Then project.FieldAliases(field.Id) = withAlias.Groups(2).Value.Trim()
                columns.Add(field)
            Next

            Dim starts As New Dictionary(Of Task, Date)
            Dim predecessors As New Dictionary(Of Task, String)
            For Each line In lines.Skip(1)
                Dim task As New Task(project)
                project.TaskList.Add(task)
                Dim cells = line.Split(ControlChars.Tab)
                For i = 0 To Math.Min(cells.Length, columns.Count) - 1
                    Dim text = cells(i).Trim().Trim(""""c).Trim()
                    If text = "" Then Continue For
                    Select Case columns(i).Key
                        Case "uniqueid" : task.Uid = CInt(text)
                        Case "outlinelevel" : task.OutlineLevel = CInt(text)
                        Case "start"
                            Dim start = Fields.Parse(columns(i), text)
                            If start IsNot Nothing Then starts(task) = CDate(start)
                        Case "predecessors" : predecessors(task) = text
                        Case Else
                            If Not columns(i).IsCalculated Then task.SetValue(columns(i), text)
                    End Select
                Next
            Next

            Dim nextUid = project.TaskList.Select(Function(t) t.Uid).DefaultIfEmpty(0).Max() + 1
            For Each task In project.TaskList.Where(Function(t) t.Uid = 0)
                task.Uid = nextUid
                nextUid += 1
            Next
            Dim repeated = project.TaskList.GroupBy(Function(t) t.Uid).FirstOrDefault(Function(g) g.Count() > 1)
            If repeated IsNot Nothing Then Throw New InvalidDataException("Unique ID " & repeated.Key & " is given to more than one task.")
            project.Reindex()
            For Each pair In predecessors
                pair.Key.Links = project.ParseLinks(pair.Value)
            Next
            If starts.Count > 0 Then project.ProjectStart = starts.Values.Min()
            For Each task In project.TaskList
                task.MoveStart(If(starts.ContainsKey(task), starts(task), project.ProjectStart))
            Next
            project.Calculate()
            project.RefreshRows()
            Return project
        End Function

        ''' <summary>Numbers the tasks by position and works out the outline: parents and summaries.</summary>
        Friend Sub Reindex()
            Dim open As New Stack(Of Task)
            For i = 0 To TaskList.Count - 1
                Dim task = TaskList(i)
                task.Index = i + 1
                task.HasChildren = i + 1 < TaskList.Count AndAlso TaskList(i + 1).OutlineLevel > task.OutlineLevel
                While open.Count > 0 AndAlso open.Peek().OutlineLevel >= task.OutlineLevel
                    open.Pop()
                End While
                task.Parent = If(open.Count > 0, open.Peek(), Nothing)
                open.Push(task)
            Next
        End Sub

        ''' <summary>Reads Project's predecessor text, by ID: "3,4SS+2d,5FS-1 day,6FS+2ed".</summary>
        Friend Function ParseLinks(text As String) As List(Of Link)
            Dim links As New List(Of Link)
            For Each item In text.Split(","c).Select(Function(s) s.Trim()).Where(Function(s) s <> "")
                Dim parts = Regex.Match(item, "^(\d+)\s*(FS|SS|FF|SF)?\s*(?:([+-])\s*(.+))?$", RegexOptions.IgnoreCase)
                If Not parts.Success Then Throw New FormatException("Cannot read the link """ & item & """.")
                Dim id = CInt(parts.Groups(1).Value)
                If id < 1 OrElse id > TaskList.Count Then Throw New ArgumentException("There is no task " & id & " for the link """ & item & """.")
                Dim link As New Link With {.Predecessor = TaskList(id - 1)}
                If parts.Groups(2).Success Then link.Type = parts.Groups(2).Value.ToUpperInvariant()
                If parts.Groups(3).Success Then
                    link.Lag = Durations.Parse(parts.Groups(4).Value, link.Elapsed)
                    If parts.Groups(3).Value = "-" Then link.Lag = -link.Lag
                End If
                links.Add(link)
            Next
            Return links
        End Function

        Friend Function AddTask(name As String) As Task
            Dim task As New Task(Me) With {
                .Uid = TaskList.Select(Function(t) t.Uid).DefaultIfEmpty(0).Max() + 1,
                .TaskName = name,
                .Minutes = Durations.MinutesPerDay}
            task.MoveStart(ProjectStart)
            TaskList.Add(task)
            Reindex()
            RefreshRows()
            Return task
        End Function

        Friend Sub RemoveTask(task As Task)
            TaskList.Remove(task)
            For Each other In TaskList
                other.Links.RemoveAll(Function(l) l.Predecessor Is task)
            Next
            Reindex()
            RefreshRows()
        End Sub

        ''' <summary>The latest finish of any task.</summary>
        Public ReadOnly Property ProjectFinish As Date
            Get
                Return TaskList.Select(Function(t) t.Finish).DefaultIfEmpty(ProjectStart).Max()
            End Get
        End Property
    End Class

    ''' <summary>A predecessor link, kept on the successor.</summary>
    Friend Class Link
        Friend Predecessor As Task
        Friend Type As String = "FS"
        ''' <summary>Working minutes, or calendar minutes when Elapsed.</summary>
        Friend Lag As Long
        Friend Elapsed As Boolean

        ''' <summary>As Project writes it: "12" for a plain FS link, "15SS+2 days", "16FS-1 day", "17FS+2 edays".</summary>
        Friend Function Text(taskNumber As Integer) As String
            Dim result = CStr(taskNumber)
            If Type <> "FS" OrElse Lag <> 0 Then result &= Type
            If Lag <> 0 Then result &= If(Lag > 0, "+", "-") & Durations.Text(Math.Abs(Lag), Durations.Days, Elapsed)
            Return result
        End Function
    End Class

    Public Class Task
        Friend ReadOnly Project As Project
        Friend Uid As Integer
        ''' <summary>The ID: the task's position, from 1.</summary>
        Friend Index As Integer
        Friend OutlineLevel As Integer = 1
        Friend Parent As Task
        Friend HasChildren As Boolean
        Friend TaskName As String = ""
        ''' <summary>Duration in working minutes; for a summary, the span of its subtasks.</summary>
        Friend Minutes As Long
        Friend IsManual As Boolean
        ''' <summary>0 As Soon As Possible ... 7 Finish No Later Than, as in ConstraintNames.</summary>
        Friend Constraint As Integer
        Friend ConstraintOn, DeadlineOn, ActualStartOn, ActualFinishOn As Date?
        Friend Percent, PhysicalPercent As Integer
        Friend Links As New List(Of Link)
        Friend ReadOnly Custom As New Dictionary(Of Integer, Object)
        ''' <summary>Schedule points, in working minutes as WorkCalendar counts them.</summary>
        Friend EarlyStart, EarlyFinish, LateFinishAt As Long

        Friend Shared ReadOnly ConstraintNames As String() = {"As Soon As Possible", "As Late As Possible", "Must Start On", "Must Finish On",
            "Start No Earlier Than", "Start No Later Than", "Finish No Earlier Than", "Finish No Later Than"}

        Friend Sub New(project As Project)
            Me.Project = project
        End Sub

        Public ReadOnly Property ID As Integer
            Get
                Return Index
            End Get
        End Property

        Public ReadOnly Property UniqueID As Integer
            Get
                Return Uid
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return TaskName
            End Get
        End Property

        Public ReadOnly Property Summary As Boolean
            Get
                Return HasChildren
            End Get
        End Property

        Public ReadOnly Property Manual As Boolean
            Get
                Return IsManual
            End Get
        End Property

        Public ReadOnly Property PercentComplete As Integer
            Get
                Return Percent
            End Get
        End Property

        Public ReadOnly Property PhysicalPercentComplete As Integer
            Get
                Return PhysicalPercent
            End Get
        End Property

        Public ReadOnly Property Text30 As String
            Get
                Return CStr(GetValue(Fields.ByName("Text30")))
            End Get
        End Property

        ''' <summary>A Date. Setting it makes a Start No Earlier Than constraint on that date.</summary>
        Public Property Start As Object
            Get
                If HasChildren Then Return Leaves().Min(Function(t) CDate(t.Start))
                Return WorkCalendar.StartDate(EarlyStart)
            End Get
            Set(value As Object)
                SetValue(Fields.ByName("Start"), value)
            End Set
        End Property

        Public ReadOnly Property Finish As Date
            Get
                If HasChildren Then Return Leaves().Max(Function(t) t.Finish)
                Return WorkCalendar.FinishDate(EarlyFinish, Minutes = 0)
            End Get
        End Property

        Public ReadOnly Property LateFinish As Date
            Get
                If HasChildren Then Return Leaves().Max(Function(t) t.LateFinish)
                Return WorkCalendar.FinishDate(LateFinishAt, Minutes = 0)
            End Get
        End Property

        ''' <summary>Working minutes; set from minutes or from text such as "5 days", "5d" or "0".</summary>
        Public Property Duration As Object
            Get
                Return Minutes
            End Get
            Set(value As Object)
                SetValue(Fields.ByName("Duration"), value)
            End Set
        End Property

        ''' <summary>Working minutes from the early finish to the late finish; negative when late.</summary>
        Public ReadOnly Property TotalSlack As Long
            Get
                Return LateFinishAt - EarlyFinish
            End Get
        End Property

        ''' <summary>A number, 0 As Soon As Possible to 7 Finish No Later Than; set from a number or its name.</summary>
        Public Property ConstraintType As Object
            Get
                Return Constraint
            End Get
            Set(value As Object)
                SetValue(Fields.ByName("Constraint Type"), value)
            End Set
        End Property

        ' The dates below are a Date, or "NA" when there is none; set from a Date, a date text or "NA".

        Public Property ConstraintDate As Object
            Get
                Return DateOrNA(ConstraintOn)
            End Get
            Set(value As Object)
                SetValue(Fields.ByName("Constraint Date"), value)
            End Set
        End Property

        Public Property Deadline As Object
            Get
                Return DateOrNA(DeadlineOn)
            End Get
            Set(value As Object)
                SetValue(Fields.ByName("Deadline"), value)
            End Set
        End Property

        Public Property ActualStart As Object
            Get
                Return DateOrNA(ActualStartOn)
            End Get
            Set(value As Object)
                SetValue(Fields.ByName("Actual Start"), value)
            End Set
        End Property

        Public Property ActualFinish As Object
            Get
                Return DateOrNA(ActualFinishOn)
            End Get
            Set(value As Object)
                SetValue(Fields.ByName("Actual Finish"), value)
            End Set
        End Property

        Public ReadOnly Property UniqueIDPredecessors As String
            Get
                Return LinkText(successors:=False, byUniqueId:=True)
            End Get
        End Property

        Public ReadOnly Property UniqueIDSuccessors As String
            Get
                Return LinkText(successors:=True, byUniqueId:=True)
            End Get
        End Property

        Public ReadOnly Property PredecessorTasks As Tasks
            Get
                Return New Tasks(Links.Select(Function(l) l.Predecessor).ToList())
            End Get
        End Property

        ''' <summary>The field's value as Project shows it.</summary>
        Public Function GetField(FieldID As Integer) As String
            Dim field = Fields.ById(FieldID)
            Return Fields.Text(field, GetValue(field))
        End Function

        ''' <summary>Sets the field from text as Project shows it (or a value of the field's type).</summary>
        Public Sub SetField(FieldID As Integer, Value As Object)
            SetValue(Fields.ById(FieldID), Value)
        End Sub

        Public Sub Delete()
            Project.RemoveTask(Me)
        End Sub

        ' ---- Field values ----

        ''' <summary>The subtasks that are not summaries themselves, or the task itself when it has none.</summary>
        Friend Function Leaves() As IEnumerable(Of Task)
            If Not HasChildren Then Return {Me}
            Return Project.TaskList.Skip(Index).TakeWhile(Function(t) t.OutlineLevel > OutlineLevel).Where(Function(t) Not t.HasChildren)
        End Function

        Friend Sub MoveStart(day As Date)
            EarlyStart = WorkCalendar.StartPoint(day)
            EarlyFinish = EarlyStart + Minutes
        End Sub

        ''' <summary>The field's value: String, Double, Long minutes, Boolean, or Date (Nothing for "NA").</summary>
        Friend Function GetValue(field As FieldInfo) As Object
            Select Case field.Key
                Case "name" : Return TaskName
                Case "id" : Return Index
                Case "uniqueid" : Return Uid
                Case "start" : Return Start
                Case "finish" : Return Finish
                Case "latefinish" : Return LateFinish
                Case "duration" : Return Minutes
                Case "totalslack" : Return TotalSlack
                Case "summary" : Return HasChildren
                Case "predecessors" : Return LinkText(successors:=False, byUniqueId:=False)
                Case "successors" : Return LinkText(successors:=True, byUniqueId:=False)
                Case "uniqueidpredecessors" : Return UniqueIDPredecessors
                Case "uniqueidsuccessors" : Return UniqueIDSuccessors
                Case "constrainttype" : Return ConstraintNames(Constraint)
                Case "constraintdate" : Return ConstraintOn
                Case "deadline" : Return DeadlineOn
                Case "actualstart" : Return ActualStartOn
                Case "actualfinish" : Return ActualFinishOn
                Case "%complete" : Return Percent
                Case "physical%complete" : Return PhysicalPercent
                Case "outlinelevel" : Return OutlineLevel
                Case "taskmode" : Return If(IsManual, "Manually Scheduled", "Auto Scheduled")
                Case Else
                    Dim value As Object = Nothing
                    Return If(Custom.TryGetValue(field.Id, value), value, field.DefaultValue)
            End Select
        End Function

        Friend Sub SetValue(field As FieldInfo, value As Object)
            If field.IsCalculated Then Throw New InvalidOperationException(field.Name & " is calculated and cannot be set.")
            value = Fields.Parse(field, value)
            Select Case field.Key
                Case "name" : TaskName = CStr(value)
                Case "start"
                    If value Is Nothing Then Throw New ArgumentException("Start needs a date.")
                    If Not IsManual Then
                        Constraint = 4
                        ConstraintOn = CDate(value)
                    End If
                    MoveStart(CDate(value))
                Case "duration"
                    Minutes = CLng(value)
                    EarlyFinish = EarlyStart + Minutes
                Case "predecessors" : Links = Project.ParseLinks(CStr(value))
                Case "constrainttype" : SetConstraintType(CStr(value))
                Case "constraintdate" : SetConstraintDate(AsDate(value))
                Case "deadline" : DeadlineOn = AsDate(value)
                Case "actualstart" : ActualStartOn = AsDate(value)
                Case "actualfinish" : ActualFinishOn = AsDate(value)
                Case "%complete" : Percent = CInt(value)
                Case "physical%complete" : PhysicalPercent = CInt(value)
                Case "outlinelevel"
                    OutlineLevel = CInt(value)
                    Project.Reindex()
                Case "taskmode"
                    Dim mode = CStr(value)
                    If Not Regex.IsMatch(mode, "^(auto|manual)", RegexOptions.IgnoreCase) Then Throw New ArgumentException("Unknown task mode """ & mode & """.")
                    IsManual = mode.StartsWith("manual", StringComparison.OrdinalIgnoreCase)
                Case "taskcalendar" : Custom(field.Id) = If(CStr(value) = "", "None", value)
                Case Else : Custom(field.Id) = value
            End Select
        End Sub

        ''' <summary>
        ''' As in Project: the types that need no date clear it, and a type that needs one takes
        ''' the task's start or finish when it has none yet.
        ''' </summary>
        Private Sub SetConstraintType(text As String)
            Dim number = If(IsNumeric(text), CInt(text), Array.FindIndex(ConstraintNames, Function(n) String.Equals(n, text.Trim(), StringComparison.OrdinalIgnoreCase)))
            If number < 0 OrElse number >= ConstraintNames.Length Then Throw New ArgumentException("Unknown constraint type """ & text & """.")
            Constraint = number
            If number <= 1 Then
                ConstraintOn = Nothing
            ElseIf Not ConstraintOn.HasValue Then
                ConstraintOn = If(number = 2 OrElse number = 4 OrElse number = 5, CDate(Start), Finish)
            End If
        End Sub

        ''' <summary>As in Project: "NA" turns a dated constraint into As Soon As Possible, and a date on an undated one makes it Start No Earlier Than.</summary>
        Private Sub SetConstraintDate(day As Date?)
            If Not day.HasValue Then
                Constraint = 0
            ElseIf Constraint <= 1 Then
                Constraint = 4
            End If
            ConstraintOn = day
        End Sub

        Private Function LinkText(successors As Boolean, byUniqueId As Boolean) As String
            Dim items As IEnumerable(Of String)
            If successors Then
                items = From t In Project.TaskList From l In t.Links Where l.Predecessor Is Me Select l.Text(If(byUniqueId, t.Uid, t.Index))
            Else
                items = Links.Select(Function(l) l.Text(If(byUniqueId, l.Predecessor.Uid, l.Predecessor.Index)))
            End If
            Return String.Join(",", items)
        End Function

        Private Shared Function DateOrNA(day As Date?) As Object
            Return If(day.HasValue, CObj(day.Value), "NA")
        End Function

        Private Shared Function AsDate(value As Object) As Date?
            Return If(value Is Nothing, New Date?(), CDate(value))
        End Function
    End Class

    Public Class Tasks
        Implements IEnumerable

        Private ReadOnly mList As List(Of Task)
        Private ReadOnly mProject As Project

        ''' <summary>The project's own collection is given its project, so that Add can append to it.</summary>
        Friend Sub New(list As List(Of Task), Optional project As Project = Nothing)
            mList = list
            mProject = project
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        ''' <summary>The task at that position, from 1; in the project's own collection this is the task with that ID.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Task
            Get
                Dim position = CInt(Index)
                If position < 1 OrElse position > mList.Count Then Throw New ArgumentException("There is no task " & position & ".")
                Return mList(position - 1)
            End Get
        End Property

        Public ReadOnly Property UniqueID(Index As Object) As Task
            Get
                Dim uid = CInt(Index)
                Dim task = mList.FirstOrDefault(Function(t) t.Uid = uid)
                If task Is Nothing Then Throw New ArgumentException("There is no task with Unique ID " & uid & ".")
                Return task
            End Get
        End Property

        ''' <summary>Appends an auto-scheduled one-day task at the top outline level, with the next Unique ID.</summary>
        Public Function Add(Name As String) As Task
            If mProject Is Nothing Then Throw New InvalidOperationException("Tasks are added to the project's Tasks only.")
            Return mProject.AddTask(Name)
        End Function

        ''' <summary>Goes through a copy, so the loop may add or delete tasks.</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.ToList().GetEnumerator()
        End Function
    End Class

    Friend Enum FieldKind
        Text
        Number
        Percent
        [Date]
        Duration
        YesNo
    End Enum

    Friend Class FieldInfo
        Friend ReadOnly Id As Integer
        Friend ReadOnly Name As String
        ''' <summary>The name in lower case without spaces: "Total Slack" is "totalslack".</summary>
        Friend ReadOnly Key As String
        Friend ReadOnly Kind As FieldKind
        Friend ReadOnly IsCalculated As Boolean
        Friend ReadOnly DefaultValue As Object

        Friend Sub New(id As Integer, name As String, kind As FieldKind, isCalculated As Boolean, defaultValue As Object)
            Me.Id = id
            Me.Name = name
            Me.Key = Fields.KeyOf(name)
            Me.Kind = kind
            Me.IsCalculated = isCalculated
            Me.DefaultValue = defaultValue
        End Sub
    End Class

    ''' <summary>
    ''' The task fields known here, with the numbers Project gives them (the add-in's own table in
    ''' Main.FieldIds.vb lists the same ones); External Task, Task Mode and Active have numbers of our own.
    ''' </summary>
    Friend NotInheritable Class Fields
        Private Shared ReadOnly ByKeyMap As New Dictionary(Of String, FieldInfo)
        Private Shared ReadOnly ByIdMap As New Dictionary(Of Integer, FieldInfo)

        Shared Sub New()
            Add(188743694, "Name", FieldKind.Text)
            Add(188743703, "ID", FieldKind.Number, isCalculated:=True)
            Add(188743766, "Unique ID", FieldKind.Number, isCalculated:=True)
            Add(188743715, "Start", FieldKind.Date)
            Add(188743716, "Finish", FieldKind.Date, isCalculated:=True)
            Add(188743720, "Late Finish", FieldKind.Date, isCalculated:=True)
            Add(188743709, "Duration", FieldKind.Duration)
            Add(188743702, "Total Slack", FieldKind.Duration, isCalculated:=True)
            Add(188743772, "Summary", FieldKind.YesNo, isCalculated:=True)
            Add(188743727, "Predecessors", FieldKind.Text)
            Add(188743728, "Successors", FieldKind.Text, isCalculated:=True)
            Add(188743775, "Unique ID Predecessors", FieldKind.Text, isCalculated:=True)
            Add(188743776, "Unique ID Successors", FieldKind.Text, isCalculated:=True)
            Add(188743697, "Constraint Type", FieldKind.Text)
            Add(188743698, "Constraint Date", FieldKind.Date)
            Add(188744117, "Deadline", FieldKind.Date)
            Add(188743721, "Actual Start", FieldKind.Date)
            Add(188743722, "Actual Finish", FieldKind.Date)
            Add(188743712, "% Complete", FieldKind.Percent)
            Add(188744799, "Physical % Complete", FieldKind.Percent)
            Add(188743765, "Outline Level", FieldKind.Number)
            Add(188744082, "Task Calendar", FieldKind.Text, defaultValue:="None")
            Add(188760001, "External Task", FieldKind.YesNo, defaultValue:=False)
            Add(188760002, "Task Mode", FieldKind.Text)
            Add(188760003, "Active", FieldKind.YesNo, defaultValue:=True)
            Add(188743723, "Baseline Start", FieldKind.Date)
            Add(188743724, "Baseline Finish", FieldKind.Date)
            ByKeyMap("percentcomplete") = ByKeyMap("%complete")
            ByKeyMap("physicalpercentcomplete") = ByKeyMap("physical%complete")
            ' The custom fields' numbers run in two blocks, split where the later fields were added.
            For i = 1 To 30
                Add(If(i <= 6, 188743728 + 3 * i, If(i <= 10, 188743740 + i, 188743986 + i)), "Text" & i, FieldKind.Text, defaultValue:="")
            Next
            For i = 1 To 20
                Add(If(i <= 5, 188743766 + i, 188743976 + i), "Number" & i, FieldKind.Number, defaultValue:=0.0)
                Add(If(i <= 10, 188743751 + i, 188743961 + i), "Flag" & i, FieldKind.YesNo, defaultValue:=False)
            Next
            For i = 1 To 10
                Add(188743944 + i, "Date" & i, FieldKind.Date)
                Add(If(i <= 5, 188743729 + 3 * i, 188743950 + 2 * i), "Start" & i, FieldKind.Date)
                Add(If(i <= 5, 188743730 + 3 * i, 188743951 + 2 * i), "Finish" & i, FieldKind.Date)
                Add(If(i <= 5, 188744151, 188744158) + 11 * i, "Baseline" & i & " Start", FieldKind.Date)
                Add(If(i <= 5, 188744152, 188744159) + 11 * i, "Baseline" & i & " Finish", FieldKind.Date)
            Next
        End Sub

        Private Shared Sub Add(id As Integer, name As String, kind As FieldKind, Optional isCalculated As Boolean = False, Optional defaultValue As Object = Nothing)
            Dim field As New FieldInfo(id, name, kind, isCalculated, defaultValue)
            ByKeyMap(field.Key) = field
            ByIdMap(id) = field
        End Sub

        Friend Shared Function KeyOf(name As String) As String
            Return name.Replace(" ", "").ToLowerInvariant()
        End Function

        Friend Shared Function ByName(name As String) As FieldInfo
            Dim field As FieldInfo = Nothing
            If name Is Nothing OrElse Not ByKeyMap.TryGetValue(KeyOf(name), field) Then Throw New ArgumentException("There is no task field named """ & name & """.")
            Return field
        End Function

        Friend Shared Function ById(id As Integer) As FieldInfo
            Dim field As FieldInfo = Nothing
            If Not ByIdMap.TryGetValue(id, field) Then Throw New ArgumentException("There is no task field number " & id & ".")
            Return field
        End Function

        ''' <summary>A value of the field's type (see Task.GetValue) from text as Project shows it, or from such a value.</summary>
        Friend Shared Function Parse(field As FieldInfo, value As Object) As Object
            Dim text = If(TypeOf value Is String, CStr(value).Trim(), Nothing)
            Select Case field.Kind
                Case FieldKind.Text
                    Return If(value Is Nothing, "", CStr(value))
                Case FieldKind.Number, FieldKind.Percent
                    If text Is Nothing Then Return CDbl(value)
                    If text = "" Then Return 0.0
                    Return Double.Parse(text.TrimEnd("%"c), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture)
                Case FieldKind.Date
                    If text Is Nothing Then Return If(value Is Nothing, Nothing, CObj(CDate(value).Date))
                    If text = "" OrElse text.Equals("NA", StringComparison.OrdinalIgnoreCase) Then Return Nothing
                    Dim day As Date
                    If Date.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, day) OrElse
                       Date.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.None, day) Then Return day.Date
                    Throw New FormatException("""" & text & """ is not a date.")
                Case FieldKind.Duration
                    If text Is Nothing Then Return CLng(value)
                    Dim elapsed As Boolean
                    Dim minutes = Durations.Parse(text, elapsed)
                    If elapsed Then Throw New NotSupportedException("Elapsed durations are only read for lags here, not """ & text & """.")
                    Return minutes
                Case Else
                    If text Is Nothing Then Return CBool(value)
                    Select Case text.ToLowerInvariant()
                        Case "yes", "true" : Return True
                        Case "no", "false", "" : Return False
                        Case Else : Throw New FormatException("""" & text & """ is not Yes or No.")
                    End Select
            End Select
        End Function

        ''' <summary>A value as Project shows it: "5 days", "1/4/2027" or "NA", "Yes", "50%".</summary>
        Friend Shared Function Text(field As FieldInfo, value As Object) As String
            Select Case field.Kind
                Case FieldKind.Number : Return CDbl(value).ToString(CultureInfo.InvariantCulture)
                Case FieldKind.Percent : Return CDbl(value).ToString(CultureInfo.InvariantCulture) & "%"
                Case FieldKind.Date : Return If(value Is Nothing, "NA", CDate(value).ToString("M/d/yyyy", CultureInfo.InvariantCulture))
                Case FieldKind.Duration : Return Durations.Text(CLng(value), Durations.Days)
                Case FieldKind.YesNo : Return If(CBool(value), "Yes", "No")
                Case Else : Return CStr(value)
            End Select
        End Function

        ''' <summary>Orders two values of the field: text without case, "NA" after every date.</summary>
        Friend Shared Function Compare(field As FieldInfo, a As Object, b As Object) As Integer
            Select Case field.Kind
                Case FieldKind.Text : Return String.Compare(CStr(a), CStr(b), StringComparison.OrdinalIgnoreCase)
                Case FieldKind.Date : Return If(a Is Nothing, Date.MaxValue, CDate(a)).CompareTo(If(b Is Nothing, Date.MaxValue, CDate(b)))
                Case FieldKind.YesNo : Return CBool(a).CompareTo(CBool(b))
                Case Else : Return CDbl(a).CompareTo(CDbl(b))
            End Select
        End Function
    End Class

    ''' <summary>Durations as Project writes them. Units are numbered as DurationFormat takes them.</summary>
    Friend NotInheritable Class Durations
        Friend Const Minutes As Integer = 3, Hours As Integer = 5, Days As Integer = 7, Weeks As Integer = 9, Months As Integer = 11
        Friend Const MinutesPerDay As Long = 480

        ''' <summary>"5 days", "1 day", "-3 days", "2.5 hrs"; elapsed time as "2 edays".</summary>
        Friend Shared Function Text(value As Double, units As Integer, Optional elapsed As Boolean = False) As String
            Dim size As Double, one As String, many As String
            Select Case units
                Case Minutes : size = 1 : one = "min" : many = "mins"
                Case Hours : size = 60 : one = "hr" : many = "hrs"
                Case Days : size = If(elapsed, 1440, MinutesPerDay) : one = "day" : many = "days"
                Case Weeks : size = If(elapsed, 10080, 5 * MinutesPerDay) : one = "wk" : many = "wks"
                Case Months : size = If(elapsed, 43200, 20 * MinutesPerDay) : one = "mon" : many = "mons"
                Case Else : Throw New ArgumentException("Unknown duration units " & units & ".")
            End Select
            Dim amount = Math.Round(value / size, 2)
            If amount = 0 Then amount = 0 ' no "-0"
            Return amount.ToString("0.##", CultureInfo.InvariantCulture) & " " & If(elapsed, "e", "") & If(Math.Abs(amount) = 1, one, many)
        End Function

        ''' <summary>
        ''' Minutes from "5 days", "5d", "0", "4 hrs", "2 wks" (days when no unit is given). A unit
        ''' with a leading "e" ("2ed", "3 edays") is elapsed time, given in calendar minutes.
        ''' </summary>
        Friend Shared Function Parse(text As String, ByRef elapsed As Boolean) As Long
            Dim parts = Regex.Match(text.Trim(), "^([+-]?\d*\.?\d+)\s*(e?)(minutes?|mins?|months?|mons?|mo|m|hours?|hrs?|h|days?|dys?|d|weeks?|wks?|w)?\s*\??$", RegexOptions.IgnoreCase)
            If Not parts.Success Then Throw New FormatException("""" & text & """ is not a duration.")
            elapsed = parts.Groups(2).Value <> ""
            Dim unit = parts.Groups(3).Value.ToLowerInvariant()
            Dim size As Double
            If unit.StartsWith("mo") Then
                size = If(elapsed, 43200, 20 * MinutesPerDay)
            ElseIf unit.StartsWith("m") Then
                size = 1
            ElseIf unit.StartsWith("h") Then
                size = 60
            ElseIf unit.StartsWith("w") Then
                size = If(elapsed, 10080, 5 * MinutesPerDay)
            Else
                size = If(elapsed, 1440, MinutesPerDay)
            End If
            Return CLng(Math.Round(Double.Parse(parts.Groups(1).Value, CultureInfo.InvariantCulture) * size))
        End Function
    End Class

End Namespace
