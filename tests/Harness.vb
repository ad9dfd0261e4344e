Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program in this process as StartUp does, on a thread of its own, with the command line,
''' INI values, registry and simulated projector (PJSIM_*, stubs/native) that a test sets.
''' </summary>
Friend Module Harness
    Public ReadOnly ProgramFolder As String = Path.GetDirectoryName(GetType(MainControlForm).Assembly.Location)
    Public ReadOnly ArgsFile As String = Path.Combine(ProgramFolder, "VirtualRemoteTool.args.txt")
    Public ReadOnly IniFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), _
        "CALTETIX Projector User Supportware", "VirtualRemoteTool", "VirtualRemoteToolAssist.ini")
    Public Const RegKeyName As String = "Software\CALTETIX Projector User Supportware\VirtualRemoteToolAssist"

    ''' <summary>Short waits for the steps</summary>
    Public ReadOnly ShortWaits() As String = {"PowerOnProcTimeout=2", "PowerOnEndCheckCycle=1", "PowerOnAfterWait=1", _
        "InputSwitchChangeProcTimeout=1", "InputSwitchChangeAfterWait=1"}

    Private ReadOnly Strings As New ResourceAccess("VirtualRemoteToolAssist")

    ''' <summary>The INI file's content (Nothing: no file) and the key's values (Nothing: no key) that the test run found</summary>
    Private ReadOnly FoundIni As Byte() = If(File.Exists(IniFile), File.ReadAllBytes(IniFile), Nothing)
    Private ReadOnly FoundValues As Dictionary(Of String, Tuple(Of Object, RegistryValueKind)) = ReadKey()

    ''' <summary>
    ''' What the test run found is put back when it ends: xunit runs the tests in an AppDomain of
    ''' their own, which is unloaded then (ProcessExit is raised in the default AppDomain only).
    ''' </summary>
    Sub New()
        AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf PutBackFound
    End Sub

    Private Function ReadKey() As Dictionary(Of String, Tuple(Of Object, RegistryValueKind))
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(RegKeyName)
            If key Is Nothing Then Return Nothing
            Return key.GetValueNames().ToDictionary(Function(name) name, Function(name) Tuple.Create(key.GetValue(name), key.GetValueKind(name)))
        End Using
    End Function

    Private Sub PutBackFound(ByVal sender As Object, ByVal e As EventArgs)
        If FoundIni Is Nothing Then File.Delete(IniFile) Else File.WriteAllBytes(IniFile, FoundIni)
        Registry.CurrentUser.DeleteSubKeyTree(RegKeyName, False)
        If FoundValues Is Nothing Then Return
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegKeyName)
            For Each value As KeyValuePair(Of String, Tuple(Of Object, RegistryValueKind)) In FoundValues
                key.SetValue(value.Key, value.Value.Item1, value.Value.Item2)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A clean start: an INI file with these lines in [Parameter], no registry values, the
    ''' simulated projector's defaults with a warm-up of one second, the program's folder as the
    ''' working folder.
    ''' </summary>
    Public Sub ResetState(ByVal ParamArray IniLines() As String)
        Directory.CreateDirectory(Path.GetDirectoryName(IniFile))
        File.WriteAllLines(IniFile, {"[Parameter]"}.Concat(IniLines))
        Registry.CurrentUser.DeleteSubKeyTree(RegKeyName, False)
        For Each name As String In Environment.GetEnvironmentVariables().Keys
            If name.StartsWith("PJSIM_") Then Environment.SetEnvironmentVariable(name, Nothing)
        Next
        Environment.SetEnvironmentVariable("PJSIM_WARMUP", "1")
        File.Delete(ArgsFile)
        Directory.SetCurrentDirectory(ProgramFolder)
    End Sub

    Public Function Res(ByVal name As String) As String
        Return Strings.GetString(name)
    End Function

    ''' <summary>
    ''' Starts the program with args as StartUp does and hands body the wizard that it opens; a
    ''' wizard still open afterwards is closed.
    ''' </summary>
    Public Sub RunWizard(ByVal args() As String, ByVal body As Action(Of WizardForm))
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim ui As New Thread(
            Sub()
                Try
                    SetCommandLine(args)
                    Using main As New MainControlForm()
                        main.Show()
                        Dim wizard As WizardForm = Application.OpenForms.OfType(Of WizardForm)().Single()
                        Try
                            body(wizard)
                        Finally
                            If Not wizard.IsDisposed Then
                                ' Closed on step 6, it starts the remote tool: wait until that has recorded.
                                Dim startsRemoteTool As Boolean = wizard.CurrentPos = WizardControlInfo.CurrentStepVal.Step6
                                Using New DialogAnswerer(Sub(f) f.DialogResult = DialogResult.OK)
                                    wizard.Close()
                                End Using
                                If startsRemoteTool Then RemoteToolArgs(args.Length)
                            End If
                        End Try
                    End Using
                Catch ex As Exception
                    failure = ExceptionDispatchInfo.Capture(ex)
                End Try
            End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>My.Application.CommandLineArgs of the program, as its process would have them</summary>
    Private Sub SetCommandLine(ByVal args() As String)
        Dim myProject As Type = GetType(MainControlForm).Assembly.GetType("VirtualRemoteToolAssist.My.MyProject")
        Dim app As Object = myProject.GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .SetValue(app, New ReadOnlyCollection(Of String)(args))
    End Sub

    ''' <summary>The arguments that the remote-tool stand-in was started with, once it has recorded them</summary>
    Public Function RemoteToolArgs(ByVal count As Integer) As String()
        Dim deadline As Date = Date.Now.AddSeconds(30)
        Do Until File.Exists(ArgsFile) AndAlso File.ReadAllLines(ArgsFile).Length = count Or Date.Now > deadline
            Thread.Sleep(100)
        Loop
        Return File.ReadAllLines(ArgsFile)
    End Function

    Public Function ShownPanel(ByVal wizard As WizardForm) As PanelBase
        Return wizard.gbxPanel.Controls.OfType(Of PanelBase)().Single()
    End Function

    ''' <summary>Next, as the user clicks it; the steps it starts run before it returns.</summary>
    Public Sub ClickNext(ByVal wizard As WizardForm)
        wizard.btnNext.PerformClick()
    End Sub

    Public Sub ClickFirstStep(ByVal wizard As WizardForm)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(wizard.lnkFirstStep, {New LinkLabelLinkClickedEventArgs(wizard.lnkFirstStep.Links(0))})
    End Sub

    ''' <summary>A Profile.ini with one model, keyed as GetProfileData builds it, in folder.</summary>
    Public Sub WriteProfile(ByVal folder As String, ByVal magicCode As String, ByVal modelKey As String, ByVal inputCode As String)
        File.WriteAllLines(Path.Combine(folder, "Profile.ini"), {
            "[Header Info]", "MagicCode=" & magicCode,
            "[Models]", modelKey & "=PJ-X",
            "[PJ-X Functions]", "PictureImage=PJ-X Pictures",
            "[PJ-X Pictures]", "Step1ALL=X1.png", "Step2ENG=X2.png",
            "[PJ-X InputTerminal]", "InputCode=Code21", "Code21=" & inputCode, "Name21=PC IN,PC入力"})
    End Sub

    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function
End Module

''' <summary>
''' While it lives, each modal dialog that opens (message boxes, Settings) is handed once to the
''' answer, and its caption is kept.
''' </summary>
Friend Class DialogAnswerer
    Implements IDisposable

    Private WithEvents m_Timer As New System.Windows.Forms.Timer With {.Interval = 50}
    Private ReadOnly m_Answer As Action(Of Form)
    Private ReadOnly m_Answered As New List(Of Form)
    Public ReadOnly Captions As New List(Of String)

    Public Sub New(ByVal answer As Action(Of Form))
        m_Answer = answer
        m_Timer.Start()
    End Sub

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal And Not m_Answered.Contains(f)).ToList()
            m_Answered.Add(dialog)
            Captions.Add(dialog.Text)
            m_Answer(dialog)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
    End Sub
End Class
