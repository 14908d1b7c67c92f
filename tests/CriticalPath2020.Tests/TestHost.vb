Imports System.Collections.Generic
Imports System.IO
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What each test stands on: a fresh registry and folders, a schedule open in the Project
''' stand-in, the add-in's registry keys made as CriticalPath.Show makes them, and an answerer for
''' the modal dialogs, run by a WinForms timer inside their message loops.
''' </summary>
Public Class TestHost
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "cp2020-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Templates As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Templates")
    ''' <summary>The text of each message box and input box, in the order they came.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Answers for the dialogs to come: a DialogResult for a message box, text for an input box.</summary>
    Public ReadOnly Answers As New Queue(Of Object)
    ''' <summary>The add-in's own forms that opened, by type name.</summary>
    Public ReadOnly FormsShown As New List(Of String)
    Private ReadOnly Handlers As New Dictionary(Of Type, Action(Of Form))
    Private ReadOnly Seen As New HashSet(Of Form)
    Private WithEvents Watcher As New Timer With {.Interval = 50}

    Public Sub New(Optional ByVal sSchedule As String = "Paths.txt")
        Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Folder)
        Registry.CurrentUser.DeleteSubKeyTree("Software\OBTEREL", False)
        Registry.CurrentUser.DeleteSubKeyTree("Software\VB and VBA Program Settings\CriticalPath2020", False)
        Registry.LocalMachine.DeleteSubKeyTree("Software\Classes\Milestones", False)
        Registry.LocalMachine.DeleteSubKeyTree("Software\Classes\.mlj", False)
        objProject = New Microsoft.Office.Interop.MSProject.Application
        objProject.FileOpen(Data(sSchedule))
        oMainForm = Nothing
        objmilestones = Nothing
        RegistryManip.CheckForPastProfs()
        WorkingProfile.ProfileName = "Default Profile"
        Main.GetValues()
        Watcher.Start()
    End Sub

    Public Shared Function Data(ByVal sFile As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", sFile)
    End Function

    ''' <summary>The registry keys an installed Milestones Professional makes.</summary>
    Public Sub InstallMilestones()
        Registry.LocalMachine.CreateSubKey("Software\Classes\Milestones").Close()
        Registry.LocalMachine.CreateSubKey("Software\Classes\.mlj").Close()
    End Sub

    ''' <summary>
    ''' A profile that can run: the templates, a save folder, Text20 as the empty field, Text1
    ''' holding the events and Baseline Finish their targets.
    ''' </summary>
    Public Sub SetRunProfile()
        SetProfile("fldTemplateLocation", Templates)
        SetProfile("fldSaveLoc", Folder)
        SetProfile("cbEmptyField", "Text20")
        SetProfile("cbMSIDField", "Text1")
        SetProfile("cbTargetField", "Baseline Finish")
        SetProfile("cbProgressType", "% Complete")
        SetProfile("cbDefaultPaths", "2")
    End Sub

    ''' <summary>
    ''' Opens the main window as the splash does after a passed licence check, but without
    ''' waiting for it to close; its Load and Activated have run when this returns.
    ''' </summary>
    Public Function ShowMain() As frmMain
        oMainForm = New frmMain
        oMainForm.Show()
        ' Xvfb has no window manager to activate the window, so it is activated here.
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oMainForm, {EventArgs.Empty})
        Application.DoEvents()
        Return oMainForm
    End Function

    Public Sub SetProfile(ByVal sName As String, ByVal sValue As String)
        RegistryManip.SaveRegSetting("Profiles\" & WorkingProfile.ProfileName, sName, sValue)
        WorkingProfile.ProfileName = WorkingProfile.ProfileName
        Main.GetValues()
    End Sub

    ''' <summary>Runs the action on a form of type T when it opens.</summary>
    Public Sub OnForm(Of T As Form)(ByVal aHandle As Action(Of T))
        Handlers(GetType(T)) = Sub(f) aHandle(CType(f, T))
    End Sub

    Private Sub Watcher_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watcher.Tick
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If Seen.Contains(f) Then Continue For
            Seen.Add(f)
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(Answers.Count > 0, CType(Answers.Dequeue(), DialogResult), DialogResult.OK)
            ElseIf f.GetType() Is GetType(Form) Then
                ' An input box: its prompt is the label, its answer goes in the text box.
                Messages.Add(f.Controls.OfType(Of Label)().First().Text)
                If Answers.Count > 0 Then f.Controls.OfType(Of TextBox)().First().Text = CStr(Answers.Dequeue())
                f.DialogResult = DialogResult.OK
            Else
                FormsShown.Add(f.GetType().Name)
                ' A handler runs from the form's own message loop, where the timer ticks again, so
                ' the dialogs it raises are answered too. An error dialog no test waits for is closed.
                Dim oForm = f
                If Handlers.ContainsKey(f.GetType()) Then
                    f.BeginInvoke(Sub() Handlers(oForm.GetType())(oForm))
                ElseIf TypeOf f Is frmError Then
                    f.Close()
                End If
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Watcher.Stop()
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            f.Dispose()
        Next
        Directory.Delete(Folder, True)
    End Sub
End Class
