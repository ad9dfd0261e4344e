Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Reflection

Public Class MainControlForm

    '''<summary>起動する実行ファイル</summary>
    Private Const VRT_EXENAME = "VirtualRemoteTool.exe"

    ''' <summary>VirtualRemoteToolの本体のPROCESS名</summary>
    Private Const VRT_APPNAME = "VirtualRemoteTool"

    ''' <summary>リソースアクセスオブジェクト格納バッファ</summary>
    Private m_Resources As ResourceAccess = Nothing

    ''' <summary>PJCommDevOpen: the projectors that DdcCiGetList finds</summary>
    Private Const PJ_COMMDEV_DDCCI As Integer = 0
    ''' <summary>PJCommDevOpen: the projector is in use by another program</summary>
    Private Const PJ_ERR_INUSE As Integer = -3
    ''' <summary>PJAnyCommand: asks for the type id, sub id and version, answered in three bytes</summary>
    Private Const PJ_CMD_GETTYPE As String = "GETTYPE"
    ''' <summary>PJGetStatus, PJSetPower, PJSetPictureMute: power on, signal present, mute on</summary>
    Private Const PJ_STATUS_ON As Integer = 1
    Private Const PJ_STATUS_OFF As Integer = 0
    ''' <summary>PJGetRunningStatus: the projector runs, or cools down</summary>
    Private Const PJ_RUNNING_ON As Integer = 2
    Private Const PJ_RUNNING_COOLING As Integer = 3

    ''' <summary>起動オプション</summary>
    Private m_CmdArgs As CommandLineArguments = Nothing
    ''' <summary>言語コードテーブル</summary>
    Private m_LangCodeTbl As LanguageCodeTable = Nothing
    ''' <summary>The wizard's options, shared with the wizard</summary>
    Private m_OptionData As OptionData = Nothing
    Private m_AssistIni As AssistIniManager = Nothing
    Private m_Profile As ProfileManeger = Nothing
    Private m_RegAssist As RegAssistManager = Nothing
    Private WithEvents m_WizardForm As WizardForm = Nothing
    ''' <summary>The step shown, its result and the projector's type</summary>
    Private m_WizardCtl As WizardControlInfo = Nothing
    Private m_DbgForm As DbgResourceCheck = Nothing
    ''' <summary>Created by the first connection and kept until the end</summary>
    Private m_PjCtl As CaltetixPjCtlIf = Nothing
    ''' <summary>The open device, or the failed open's negative return</summary>
    Private m_DevId As Integer = -1
    Private m_Ending As Boolean = False

    ''' <summary>
    ''' Window parameters that keep the launcher invisible: a tool window with popup style and
    ''' zero size, so nothing shows on screen or in Alt+Tab. Assigning Style and ExStyle
    ''' replaces the base form's bits.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams
            cp = MyBase.CreateParams
            cp.ExStyle = &H80 'ツールウィンドウとする
            cp.Style = &H80000000 Or &H10000000 Or &H80000 Or &H10000 'タイトルバーなしウィンドウで移動できないものとする
            cp.Height = 0 '高さ0
            cp.Width = 0 '幅0
            Return cp
        End Get
    End Property


    ''' <summary>デフォルトコンストラクタ</summary>
    Public Sub New()
        MyBase.New()
        ' Must exist before InitializeComponent and Load, because Load reads the font name and
        ' size from it.
        m_Resources = New ResourceAccess("VirtualRemoteToolAssist")

        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Formをロードするときのイベント
    ''' </summary>
    Private Sub MainControlForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'フォントを設定する

        Dim ff As New Font(m_Resources.GetString("CommonFontName"), Single.Parse(m_Resources.GetString("CommonFontSize")), FontStyle.Regular)

        FormFontInit(Me, ff)


        m_CmdArgs = New CommandLineArguments()
        If m_CmdArgs.IsWizard Or m_CmdArgs.IsDemo Then
            WizardStart()
        Else
            '起動パラメータを展開し、実行ファイルの起動を行う
            AppEnd(1)
        End If
    End Sub

    ''' <summary>
    ''' Fills the wizard's options from the language switch, Profile.ini, the INI file and the
    ''' registry, then shows the wizard on step 1; with /DEMO the resource-check window beside it.
    ''' </summary>
    Private Sub WizardStart()
        m_LangCodeTbl = New LanguageCodeTable()
        m_LangCodeTbl.SetLanguageCodeByArg(m_CmdArgs.Language)
        m_LangCodeTbl.SetCulture()
        m_Resources.InitCulture()

        m_OptionData = New OptionData()
        m_OptionData.CurrentLanguage = m_LangCodeTbl.CurrentLanguageCode
        m_Profile = New ProfileManeger()
        m_Profile.ProfileSettingInit(m_OptionData, m_LangCodeTbl)

        m_AssistIni = New AssistIniManager()
        With m_OptionData
            .ControlNo = m_AssistIni.ControlNo
            .PowerOnProcTimeout = m_AssistIni.PowerOnProcTimeout
            .PowerOnEndCheckCycle = m_AssistIni.PowerOnEndCheckCycle
            .InputSwitchChangeProcTimeout = m_AssistIni.InputSwitchChangeProcTimeout
            .PowerOnAfterWait = m_AssistIni.PowerOnAfterWait
            .InputSwitchChangeAfterWait = m_AssistIni.InputSwitchChangeAfterWait
            .InputTerminal = m_AssistIni.InputTerminal
            .OutputSwitchKey = m_AssistIni.OutputSwitchKey
            If .CurrentLanguage = LanguageCodeTable.LANGUAGE_CODE.LC_JAPANESE Then
                .InputTerminalName = m_AssistIni.InpTermNameJpn
            Else
                .InputTerminalName = m_AssistIni.InpTermNameEng
            End If
            ' Used, unless the registry keeps the step-6 checkbox ticked
            .AssistFunc = OptionData.UseAssistStatus.Used
        End With
        m_RegAssist = New RegAssistManager()
        m_RegAssist.GetAssistFunc(m_OptionData.AssistFunc)

        m_WizardCtl = New WizardControlInfo()
        m_WizardForm = New WizardForm()
        m_WizardForm.WizardOption = m_OptionData
        m_WizardForm.Show()

        If m_CmdArgs.IsDemo Then
            m_DbgForm = New DbgResourceCheck()
            m_DbgForm.WzdShowDelegate = New WizardForm.WizardShowDelegate(AddressOf m_WizardForm.WizardShowProc)
            m_DbgForm.StartPosition = FormStartPosition.Manual
            m_DbgForm.Location = New Point(m_WizardForm.Left, m_WizardForm.Bottom)
            m_DbgForm.Show(m_WizardForm)
        End If

        ShowStepResult(ExecuteStepEventArgs.ExecuteStep.Step1, New ExecuteStepResultArgs())
    End Sub

    ''' <summary>
    ''' What the user chose in the wizard.
    ''' </summary>
    Private Sub m_WizardForm_WizardUserAction(ByVal sender As Object, ByVal e As WizardActionEventArgs) Handles m_WizardForm.WizardUserAction
        Select Case e.Action
            Case WizardActionEventArgs.WizardAction.SettingClick
                m_AssistIni.SaveOutputSwitchKey(m_OptionData.OutputSwitchKey)
            Case WizardActionEventArgs.WizardAction.FirstStep
                ShowStepResult(ExecuteStepEventArgs.ExecuteStep.Step1, New ExecuteStepResultArgs())
            Case WizardActionEventArgs.WizardAction.NextClick
                ExecuteNextSteps()
            Case WizardActionEventArgs.WizardAction.CloseExit
                ' Closing on the last step starts the remote tool.
                If m_WizardForm.CurrentPos = WizardControlInfo.CurrentStepVal.Step6 Then
                    AppEnd(1)
                Else
                    AppEnd(0)
                End If
            Case WizardActionEventArgs.WizardAction.AssistFunc
                m_RegAssist.SetAssistFunc(m_OptionData.AssistFunc)
        End Select
    End Sub

    ''' <summary>
    ''' Shows a step with a result; its codes are kept with the projector's type.
    ''' </summary>
    Private Sub ShowStepResult(ByVal StepNo As ExecuteStepEventArgs.ExecuteStep, ByVal Result As ExecuteStepResultArgs)
        m_WizardCtl.CurrentStep = CType(StepNo, WizardControlInfo.CurrentStepVal)
        m_WizardCtl.CommResult = Result.CommResult
        m_WizardCtl.ErrCode = Result.ErrCode
        m_WizardCtl.ErrCodeDetail = Result.ErrCodeDetail
        m_WizardForm.WizardShowProc(m_WizardCtl)
    End Sub

    ''' <summary>
    ''' Shows a step's start, with no result.
    ''' </summary>
    Private Sub ShowStepStart(ByVal StepNo As ExecuteStepEventArgs.ExecuteStep)
        m_WizardCtl.CurrentStep = CType(StepNo, WizardControlInfo.CurrentStepVal)
        m_WizardCtl.CommResult = 0
        m_WizardCtl.ErrCode = 0
        m_WizardCtl.ErrCodeDetail = 0
        m_WizardForm.BeginsToExecuteStepAction(m_WizardCtl)
    End Sub

    ''' <summary>
    ''' Runs what Next starts: from step 1 the connection, otherwise the step shown, again. Each
    ''' success goes on to the next step; step 4 stops on step 5 for the user to switch the
    ''' computer's output, and step 5 ends on step 6. A failed step is shown with its result.
    ''' </summary>
    Private Sub ExecuteNextSteps()
        Dim StepNo As ExecuteStepEventArgs.ExecuteStep
        Dim Result As ExecuteStepResultArgs

        StepNo = CType(m_WizardForm.CurrentPos, ExecuteStepEventArgs.ExecuteStep)
        If StepNo = ExecuteStepEventArgs.ExecuteStep.Step1 Then
            StepNo = ExecuteStepEventArgs.ExecuteStep.Step2
        End If

        Do
            ShowStepStart(StepNo)
            ' In /DEMO, Pause Next stops on the start screen for View to show a result.
            If m_DbgForm IsNot Nothing AndAlso m_DbgForm.PauseNext Then
                Exit Sub
            End If

            Result = ExecuteStep(New ExecuteStepEventArgs(False, StepNo))
            If m_Ending Then
                Exit Sub
            End If

            If Result.Result <> ExecuteStepResultArgs.ExecuteResult.Success Then
                ShowStepResult(StepNo, Result)
                Exit Sub
            End If
            If StepNo = ExecuteStepEventArgs.ExecuteStep.Step4 Or StepNo = ExecuteStepEventArgs.ExecuteStep.Step5 Then
                ShowStepResult(StepNo + 1, Result)
                Exit Sub
            End If
            StepNo = StepNo + 1
        Loop
    End Sub

    ''' <summary>
    ''' Runs one step on the projector; /DEMO runs none, and every step succeeds. A result of
    ''' -1000 or below is a WizardControlInfo.WizardCondition; a negative one above it is the
    ''' library's, with PJCommDevGetLastError as ErrCode.
    ''' </summary>
    Private Function ExecuteStep(ByVal e As ExecuteStepEventArgs) As ExecuteStepResultArgs
        Dim Result As New ExecuteStepResultArgs()
        Dim Ret As Integer = 0

        If Not m_CmdArgs.IsDemo Then
            Select Case e.StepNo
                Case ExecuteStepEventArgs.ExecuteStep.Step2
                    Ret = ExecuteConnect()
                Case ExecuteStepEventArgs.ExecuteStep.Step3
                    Ret = ExecutePowerOn(Result)
                Case ExecuteStepEventArgs.ExecuteStep.Step4
                    Ret = ExecuteInputSwitch()
                Case ExecuteStepEventArgs.ExecuteStep.Step5
                    Ret = ExecuteSignalCheck()
            End Select
        End If

        Result.CommResult = Ret
        If Ret = 0 Then
            Result.Result = ExecuteStepResultArgs.ExecuteResult.Success
        ElseIf Ret <= WizardControlInfo.WizardCondition.ErrPjSepa Then
            Result.Result = ExecuteStepResultArgs.ExecuteResult.ConditionError
        Else
            Result.Result = ExecuteStepResultArgs.ExecuteResult.CommError
            Result.ErrCode = m_PjCtl.PJCommDevGetLastError(m_DevId)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Step 2: opens the projector numbered ControlNo, reads its type and takes the model's images
    ''' and input terminal from Profile.ini.
    ''' </summary>
    Private Function ExecuteConnect() As Integer
        Dim FoundNum As Integer = 0
        Dim Ret As Integer
        ' Null-terminated ASCII
        Dim Name(VRT_APPNAME.Length) As Byte
        Dim NumStr(m_OptionData.ControlNo.ToString().Length) As Byte
        Dim Cmd(PJ_CMD_GETTYPE.Length - 1) As Byte
        Dim RecvData(2) As Byte
        Dim RecvLen As Integer = RecvData.Length

        If m_PjCtl Is Nothing Then
            m_PjCtl = New CaltetixPjCtlIf()
        End If
        ' A retried connection opens the device anew.
        PJDevClose()

        Ret = m_PjCtl.DdcCiGetList(FoundNum)
        If Ret < 0 Then
            Return Ret
        End If
        If FoundNum = 0 Then
            Return WizardControlInfo.WizardCondition.ErrNotConnection
        End If

        CommonLib.StrToByte(Name, VRT_APPNAME)
        CommonLib.StrToByte(NumStr, m_OptionData.ControlNo.ToString())
        m_DevId = m_PjCtl.PJCommDevOpen(PJ_COMMDEV_DDCCI, Name(0), NumStr(0), 1)
        If m_DevId = PJ_ERR_INUSE Then
            Return WizardControlInfo.WizardCondition.ErrDriver
        End If
        If m_DevId < 0 Then
            Return m_DevId
        End If

        CommonLib.StrToByte(Cmd, PJ_CMD_GETTYPE)
        Ret = m_PjCtl.PJAnyCommand(m_DevId, Cmd(0), Cmd.Length, RecvData(0), RecvLen)
        If Ret < 0 Then
            Return Ret
        End If
        m_WizardCtl.PJTypeId = RecvData(0)
        m_WizardCtl.PJTypeSubId = RecvData(1)
        m_WizardCtl.PJTypeVersion = RecvData(2)

        If m_Profile.CheckProfileParameter() <> 0 OrElse _
           Not m_Profile.GetProfileData(RecvData(0), RecvData(1), RecvData(2), m_OptionData, m_LangCodeTbl) Then
            Return WizardControlInfo.WizardCondition.ErrNotSupportPJ
        End If
        m_WizardForm.PanelImageFileRefresh(m_OptionData)
        Return 0
    End Function

    ''' <summary>
    ''' Step 3: turns the projector on and waits until it runs. One that does not run in time
    ''' gives its error status as ErrCode.
    ''' </summary>
    Private Function ExecutePowerOn(ByVal Result As ExecuteStepResultArgs) As Integer
        Dim Ret As Integer
        Dim StsPower, StsSignal, StsPicmute, StsSndMute, StsOsdMute As Integer
        Dim StsRunning, StsInput, StsConnect, StsExtMode As Integer
        Dim PjError As Byte = 0
        Dim Elapsed As Integer = 0

        ' A projector that is on already goes straight on to step 4.
        Ret = m_PjCtl.PJGetStatus(m_DevId, StsPower, StsSignal, StsPicmute, StsSndMute, StsOsdMute)
        If Ret < 0 OrElse StsPower = PJ_STATUS_ON Then
            Return Ret
        End If

        Ret = m_PjCtl.PJSetPower(m_DevId, PJ_STATUS_ON)
        If Ret < 0 Then
            Return Ret
        End If
        Do
            Ret = m_PjCtl.PJGetRunningStatus(m_DevId, StsRunning, StsInput, StsConnect, StsExtMode)
            If Ret < 0 Then
                Return Ret
            End If
            If StsRunning = PJ_RUNNING_COOLING Then
                Return WizardControlInfo.WizardCondition.ErrCooling
            End If
            If StsRunning = PJ_RUNNING_ON Then
                Exit Do
            End If
            If Elapsed >= m_OptionData.PowerOnProcTimeout Then
                m_PjCtl.PJGetErrorStatus(m_DevId, PjError)
                Result.ErrCode = PjError
                Return WizardControlInfo.WizardCondition.ErrTurnOn
            End If
            If Not WaitSeconds(m_OptionData.PowerOnEndCheckCycle) Then
                Return WizardControlInfo.WizardCondition.ErrAppSepa
            End If
            Elapsed = Elapsed + m_OptionData.PowerOnEndCheckCycle
        Loop

        If Not WaitSeconds(m_OptionData.PowerOnAfterWait) Then
            Return WizardControlInfo.WizardCondition.ErrAppSepa
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Step 4: switches the projector's input to InputTerminal and turns its picture mute off.
    ''' </summary>
    Private Function ExecuteInputSwitch() As Integer
        Dim Ret As Integer
        Dim StsPower, StsSignal, StsPicmute, StsSndMute, StsOsdMute As Integer
        Dim StsRunning, StsInput, StsConnect, StsExtMode As Integer
        Dim Elapsed As Integer = 0

        Ret = m_PjCtl.PJSetInput(m_DevId, m_OptionData.InputTerminal)
        If Ret < 0 Then
            Return Ret
        End If
        Do
            Ret = m_PjCtl.PJGetRunningStatus(m_DevId, StsRunning, StsInput, StsConnect, StsExtMode)
            If Ret < 0 Then
                Return Ret
            End If
            If StsInput = m_OptionData.InputTerminal Then
                Exit Do
            End If
            If Elapsed >= m_OptionData.InputSwitchChangeProcTimeout Then
                Return WizardControlInfo.WizardCondition.ErrInputTerm
            End If
            If Not WaitSeconds(1) Then
                Return WizardControlInfo.WizardCondition.ErrAppSepa
            End If
            Elapsed = Elapsed + 1
        Loop

        Ret = m_PjCtl.PJGetStatus(m_DevId, StsPower, StsSignal, StsPicmute, StsSndMute, StsOsdMute)
        If Ret < 0 Then
            Return Ret
        End If
        If StsPicmute = PJ_STATUS_ON Then
            Ret = m_PjCtl.PJSetPictureMute(m_DevId, PJ_STATUS_OFF)
            If Ret < 0 Then
                Return Ret
            End If
            Ret = m_PjCtl.PJGetStatus(m_DevId, StsPower, StsSignal, StsPicmute, StsSndMute, StsOsdMute)
            If Ret < 0 Then
                Return Ret
            End If
            If StsPicmute = PJ_STATUS_ON Then
                Return WizardControlInfo.WizardCondition.ErrPicMuteOn
            End If
        End If

        If Not WaitSeconds(m_OptionData.InputSwitchChangeAfterWait) Then
            Return WizardControlInfo.WizardCondition.ErrAppSepa
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Step 5: the computer's signal reaches the projector.
    ''' </summary>
    Private Function ExecuteSignalCheck() As Integer
        Dim Ret As Integer
        Dim StsPower, StsSignal, StsPicmute, StsSndMute, StsOsdMute As Integer

        Ret = m_PjCtl.PJGetStatus(m_DevId, StsPower, StsSignal, StsPicmute, StsSndMute, StsOsdMute)
        If Ret >= 0 AndAlso StsSignal <> PJ_STATUS_ON Then
            Return WizardControlInfo.WizardCondition.ErrNoSignal
        End If
        Return Ret
    End Function

    ''' <summary>
    ''' Waits with the window painting. False when the program ended meanwhile.
    ''' </summary>
    Private Function WaitSeconds(ByVal Seconds As Integer) As Boolean
        CommonLib.WaitDoEvents(Seconds)
        Return Not m_Ending
    End Function

    ''' <summary>
    ''' Closes the open device.
    ''' </summary>
    Private Sub PJDevClose()
        If m_DevId >= 0 Then
            m_PjCtl.PJCommDevClose(m_DevId)
        End If
        m_DevId = -1
    End Sub

    ''' <summary>
    ''' アプリの終了
    ''' </summary>
    ''' <param name="Mode">0:無条件終了 1:実行ファイル起動後に終了</param>
    Private Sub AppEnd(ByVal Mode As Integer)
        Dim expath As String
        Dim exfullpath As String
        Dim parameters As String = Nothing
        Dim arg As String
        Dim ex As Exception
        Dim errmsg As String
        Dim errtitle As String

        ' Application.Exit closes the wizard, whose closing asks for the end again; it runs once.
        If m_Ending Then
            Exit Sub
        End If
        m_Ending = True

        'プロジェクタとの通信を終了する
        If m_PjCtl IsNot Nothing Then
            PJDevClose()
            m_PjCtl.Dispose()
            m_PjCtl = Nothing
        End If

        'ウィンドウは消す
        Me.Hide()

        If Mode = 1 Then


            expath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
            ' The tool is looked up next to this assembly, not in the working directory.
            exfullpath = expath & "\" & VRT_EXENAME

            '引数を作る
            For Each arg In My.Application.CommandLineArgs
                Console.WriteLine(arg)
                ' Each argument is put in quotes, with its quotes and the backslashes before them
                ' escaped, so the tool gets the same arguments, spaces included. With no
                ' arguments, parameters stays Nothing.
                parameters = parameters & " """ & Regex.Replace(Regex.Replace(arg, "(\\*)""", "$1$1\"""), "(\\+)$", "$1$1") & """"
            Next


            ' A failed start only shows a localized message; the launcher exits either way.
            Try


                '本体を起動する
                Process.Start(exfullpath, parameters)


            Catch ex
                Console.WriteLine(ex.Message)

                errtitle = m_Resources.GetString("CommonAppName")
                errmsg = m_Resources.GetString("CommonAppExecuteErr")

                MessageBox.Show(errmsg, errtitle, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

        End If


        ' Ends the message loop from inside Load, so Application.Run in Main returns at once.
        Application.Exit()
    End Sub
    ''' <summary>
    ''' フォームの全コントロールのフォントをセットする
    ''' </summary>
    Private Sub FormFontInit(ByRef TargetCtl As Control, ByVal SetFont As Font)
        Dim ctladd As Control

        ' Every control in the tree shares the one Font instance.
        TargetCtl.Font = SetFont

        If TargetCtl.HasChildren = True Then
            For Each ctladd In TargetCtl.Controls
                FormFontInit(ctladd, SetFont)
            Next
        End If

    End Sub
End Class
