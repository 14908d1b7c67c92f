' Stand-in for Microsoft Project, written from the add-in's calls only: it is not a copy of the
' real program. It answers the members the add-in uses, with the parameter names it passes, on a
' schedule read from a text file (see MSProjectTasks.vb) and worked out by a critical-path pass
' (see MSProjectScheduler.vb); filters, sorting and the active cell are in MSProjectView.vb.
'
' This file: the enumerations, the Application object and the small objects it hands out (the
' window and its view, the active cell, the selection). The application holds one project; it is
' empty, and Projects.Count is 0, until FileOpen has read a schedule. Calculation only records its
' value: the schedule is worked out on FileOpen and on CalculateAll, never after single edits.

Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.MSProject

    Public Enum PjCalculation
        pjManual = 0
        pjAutomatic = -1
    End Enum

    Public Enum PjEditionType
        pjEditionStandard = 0
        pjEditionProfessional = 1
    End Enum

    Public Enum PjFieldType
        pjTask = 0
    End Enum

    Public Enum PjCustomFieldAttribute
        pjFieldAttributeNone = 0
        pjFieldAttributeFormula = 1
    End Enum

    Public Enum PjSummaryCalc
        pjCalcNone = 10
        pjCalcFormula = 11
    End Enum

    Public Enum PjViewScreen
        pjGantt = 1
        pjNetwork = 2
        pjTaskForm = 4
        pjTaskSheet = 5
        pjResourceForm = 6
        pjResourceSheet = 7
        pjResourceGraph = 8
        pjCalendar = 13
        pjTaskUsage = 14
        pjResourceUsage = 15
    End Enum

    Public Class Application

        Private mProject As New Project()
        Private mOpened As Boolean

        Public Property Calculation As PjCalculation = PjCalculation.pjAutomatic
        Public Property DisplayAlerts As Boolean = True
        Public Property ScreenUpdating As Boolean = True
        Public Property DisplayStatusBar As Boolean = True
        Public Property StatusBar As String = ""
        Public ReadOnly Property Version As String = "16.0"
        Public ReadOnly Property Edition As PjEditionType = PjEditionType.pjEditionProfessional

        Public ReadOnly Property ActiveProject As Project
            Get
                Return mProject
            End Get
        End Property

        Public ReadOnly Property Projects As Projects
            Get
                Return New Projects(If(mOpened, 1, 0))
            End Get
        End Property

        ''' <summary>Reads a tab-delimited schedule (format in MSProjectTasks.vb) and calculates it.</summary>
        Public Sub FileOpen(Name As String)
            mProject = Project.Load(Name)
            mOpened = True
        End Sub

        Public Sub CalculateAll()
            mProject.Calculate()
        End Sub

        ' ---- Fields ----

        Public Function FieldNameToFieldConstant(FieldName As String, Optional FieldType As PjFieldType = PjFieldType.pjTask) As Integer
            Return Fields.ByName(FieldName).Id
        End Function

        ''' <summary>The field's alias, "" when it has none.</summary>
        Public Function CustomFieldGetName(FieldID As Integer) As String
            Dim name As String = ""
            mProject.FieldAliases.TryGetValue(Fields.ById(FieldID).Id, name)
            Return If(name, "")
        End Function

        Public Sub CustomFieldSetFormula(FieldID As Integer, Formula As String)
            mProject.Formulas(Fields.ById(FieldID).Id) = Formula
        End Sub

        ''' <summary>
        ''' Turning the formula attribute on writes the field's formula into every task. Only a
        ''' string literal such as "" (which clears the field) is understood as a formula.
        ''' </summary>
        Public Sub CustomFieldProperties(FieldID As Integer, Optional Attribute As PjCustomFieldAttribute = PjCustomFieldAttribute.pjFieldAttributeNone,
                                         Optional SummaryCalc As PjSummaryCalc = PjSummaryCalc.pjCalcNone, Optional GraphicalIndicators As Boolean = False,
                                         Optional AutomaticallyRolldownToAssn As Boolean = False)
            If Attribute <> PjCustomFieldAttribute.pjFieldAttributeFormula Then Return
            Dim field = Fields.ById(FieldID)
            Dim formula As String = Nothing
            If Not mProject.Formulas.TryGetValue(field.Id, formula) Then Throw New InvalidOperationException(field.Name & " has no formula.")
            Dim literal = Regex.Match(formula.Trim(), "^""((?:[^""]|"""")*)""$")
            If Not literal.Success Then Throw New NotSupportedException("Only a string-literal formula can be worked out here, not " & formula & ".")
            For Each task In mProject.TaskList
                task.SetValue(field, literal.Groups(1).Value.Replace("""""", """"))
            Next
        End Sub

        ''' <summary>Minutes as text in the given units (3 minutes, 5 hours, 7 days, 9 weeks, 11 months).</summary>
        Public Function DurationFormat(Duration As Object, Optional Units As Object = Nothing) As String
            Return Durations.Text(CDbl(Duration), If(Units Is Nothing, Durations.Days, CInt(Units)))
        End Function

        ' ---- View: filters, sorting, outline, tables ----

        Public Sub FilterEdit(Name As String, Optional TaskFilter As Boolean = True, Optional Create As Boolean = False,
                              Optional OverwriteExisting As Boolean = False, Optional Parenthesis As Boolean = False,
                              Optional NewName As String = "", Optional FieldName As String = "", Optional NewFieldName As String = "",
                              Optional Test As String = "equals", Optional Value As Object = "", Optional Operation As String = "And",
                              Optional ShowInMenu As Boolean = False, Optional ShowSummaryTasks As Object = Nothing)
            mProject.EditFilter(Name, Create, OverwriteExisting, Parenthesis, FieldName, NewFieldName, Test, Value, Operation, ShowSummaryTasks)
        End Sub

        Public Sub FilterApply(Name As String)
            mProject.ApplyFilter(Name)
        End Sub

        ''' <summary>
        ''' Sorts the rows by up to three fields, then by ID. Outline True keeps each task under its
        ''' summary (sorting the tasks within each summary); False sorts all rows as one list.
        ''' </summary>
        Public Sub Sort(Key1 As String, Optional Key1Ascending As Boolean = True, Optional Key2 As String = "",
                        Optional Key2Ascending As Boolean = True, Optional Key3 As String = "", Optional Key3Ascending As Boolean = True,
                        Optional Renumber As Boolean = False, Optional Outline As Boolean = True)
            If Renumber Then Throw New NotSupportedException("Sorting with Renumber is not part of this stand-in.")
            mProject.SortRows({Key1, Key2, Key3}, {Key1Ascending, Key2Ascending, Key3Ascending}, Outline)
        End Sub

        ''' <summary>Nothing is ever collapsed here, so every task is already shown.</summary>
        Public Sub OutlineShowAllTasks()
        End Sub

        Public Sub SummaryTasksShow(Show As Boolean)
            mProject.ShowSummaryRows(Show)
        End Sub

        Public Sub ViewApply(Name As String)
            View.ScreenOf(Name)
            mProject.CurrentViewName = Name
        End Sub

        Public Sub TableApply(Name As String)
            mProject.CurrentTableName = Name
        End Sub

        ''' <summary>Tables are known by name only; the columns given are checked to be fields.</summary>
        Public Sub TableEdit(Name As String, Optional TaskTable As Boolean = True, Optional Create As Boolean = False,
                             Optional OverwriteExisting As Boolean = False, Optional NewName As String = "", Optional FieldName As String = "",
                             Optional NewFieldName As String = "", Optional Title As String = "", Optional Width As Integer = 10,
                             Optional Align As Integer = 2, Optional ShowInMenu As Boolean = False, Optional LockFirstColumn As Boolean = True,
                             Optional DateFormat As Integer = 255, Optional RowHeight As Integer = 1, Optional ColumnPosition As Integer = -1,
                             Optional AlignTitle As Integer = 1)
            If FieldName <> "" Then Fields.ByName(FieldName)
            If NewFieldName <> "" Then Fields.ByName(NewFieldName)
        End Sub

        ''' <summary>There is one window with one pane, so this has nothing to do.</summary>
        Public Sub WindowActivate(Optional WindowName As String = "", Optional DialogID As Integer = 0, Optional TopPane As Boolean = True)
        End Sub

        ''' <summary>Dates are always shown M/d/yyyy here, so the options change nothing.</summary>
        Public Sub OptionsView(Optional DefaultView As Object = Nothing, Optional DateFormat As Object = Nothing)
        End Sub

        Public ReadOnly Property ActiveWindow As Window
            Get
                Dim pane As New Pane(New View(View.ScreenOf(mProject.CurrentView)))
                Return New Window(pane, pane)
            End Get
        End Property

        ' ---- Active cell and selection ----

        Public ReadOnly Property ActiveCell As Cell
            Get
                Return New Cell(mProject.ActiveTask(), mProject.ActiveText())
            End Get
        End Property

        Public ReadOnly Property ActiveSelection As Selection
            Get
                Return New Selection(mProject.SelectedTasks())
            End Get
        End Property

        Public Sub SelectSheet()
            mProject.SelectAllRows()
        End Sub

        Public Sub SelectBeginning()
            mProject.MoveTo(0)
        End Sub

        ''' <summary>Row is counted from the active row: 0 is the active row, 1 the next one.</summary>
        Public Sub SelectRow(Optional Row As Integer = 0)
            mProject.MoveBy(Row)
        End Sub

        Public Sub SelectTaskField(Row As Integer, Column As String)
            mProject.MoveBy(Row, Column)
        End Sub

        Public Sub SetTaskField(Field As String, Value As Object)
            Dim task = mProject.ActiveTask()
            If task Is Nothing Then Throw New InvalidOperationException("There is no task in the active cell.")
            task.SetValue(Fields.ByName(Field), Value)
        End Sub

        ''' <summary>
        ''' Looks for a row whose field passes the test, from the row after the active one round to
        ''' the active row itself, and makes it active. Case is never matched.
        ''' </summary>
        Public Function Find(Field As String, Test As String, Value As Object, Optional [Next] As Boolean = True, Optional MatchCase As Boolean = False) As Boolean
            Return mProject.FindRow(Field, Test, Value)
        End Function

    End Class

    Public Class Projects
        Public ReadOnly Property Count As Integer

        Friend Sub New(count As Integer)
            Me.Count = count
        End Sub
    End Class

    Public Class Calendar
        Public ReadOnly Property Name As String = "Standard"
    End Class

    Public Class Subprojects
        Public ReadOnly Property Count As Integer = 0
    End Class

    Public Class Window
        Public ReadOnly Property ActivePane As Pane
        Public ReadOnly Property TopPane As Pane

        Friend Sub New(activePane As Pane, topPane As Pane)
            Me.ActivePane = activePane
            Me.TopPane = topPane
        End Sub
    End Class

    Public Class Pane
        Public ReadOnly Property View As View

        Friend Sub New(view As View)
            Me.View = view
        End Sub
    End Class

    Public Class View
        Public ReadOnly Property Screen As PjViewScreen

        Friend Sub New(screen As PjViewScreen)
            Me.Screen = screen
        End Sub

        Friend Shared Function ScreenOf(viewName As String) As PjViewScreen
            Select Case viewName.ToLowerInvariant()
                Case "gantt chart", "tracking gantt", "detail gantt", "leveling gantt" : Return PjViewScreen.pjGantt
                Case "task sheet" : Return PjViewScreen.pjTaskSheet
                Case "task usage" : Return PjViewScreen.pjTaskUsage
                Case "task form" : Return PjViewScreen.pjTaskForm
                Case "network diagram" : Return PjViewScreen.pjNetwork
                Case "calendar" : Return PjViewScreen.pjCalendar
                Case "resource sheet" : Return PjViewScreen.pjResourceSheet
                Case "resource usage" : Return PjViewScreen.pjResourceUsage
                Case "resource form" : Return PjViewScreen.pjResourceForm
                Case "resource graph" : Return PjViewScreen.pjResourceGraph
                Case Else : Throw New ArgumentException("There is no view named """ & viewName & """.")
            End Select
        End Function
    End Class

    Public Class Cell
        ''' <summary>The active row's task, Nothing when there is no row.</summary>
        Public ReadOnly Property Task As Task
        ''' <summary>The active column's field for the active row, as Project shows it.</summary>
        Public ReadOnly Property Text As String

        Friend Sub New(task As Task, text As String)
            Me.Task = task
            Me.Text = text
        End Sub
    End Class

    Public Class Selection
        ''' <summary>The selected rows' tasks, Nothing when no row is selected.</summary>
        Public ReadOnly Property Tasks As Tasks

        Friend Sub New(tasks As Tasks)
            Me.Tasks = tasks
        End Sub
    End Class

End Namespace
