' Hosts a six-step wizard. Load builds one panel per step, tags each with a file URL for its
' procedure image, and ChangePanel swaps them into gbxPanel. User actions leave through the
' WizardUserAction event: Next, First Step, settings, the assist toggle and close. Callers answer
' through WizardShowProc or BeginsToExecuteStepAction, whose WizardControlInfo picks the panel by
' CurrentStep and is copied into WizardControl. WizardOption must be assigned before the form
' loads, because Load reads its image names and assist setting.
Imports System.IO

Public Class WizardForm
    ''' <summary>
    ''' Highest zero-based index into m_Panels, so there are six panels (0 to 5). The step counter
    ''' shows LAST_PANEL_INDEX + 1 as the total, and the public entry points ignore any step outside
    ''' 0 to 5.
    ''' </summary>
    Public Const LAST_PANEL_INDEX As Integer = 5
    ''' <summary>
    ''' Tells ChangePanel what kind of redraw to do. StepStart swaps panels and clears the error
    ''' text while a step begins. StepResult swaps panels and shows the step's ErrCode. Refresh
    ''' keeps the hosted panel and only redraws it.
    ''' </summary>
    Enum ChangePanelType
        StepStart
        StepResult
        Refresh
    End Enum
    ''' <summary>
    ''' Resource lookup for font names, font sizes and message strings. It is created in the
    ''' constructor so that Load and the closing handler can read from it.
    ''' </summary>
    Private m_Resources As ResourceAccess = Nothing
    ''' <summary>
    ''' One panel per step, added in step order by Load, so m_Panels(CurrentStep) is the panel for
    ''' that step.
    ''' </summary>
    Private m_Panels As List(Of PanelBase) = New List(Of PanelBase)
    ''' <summary>
    ''' Panel currently hosted in gbxPanel. It stays Nothing until ChangePanel first runs in
    ''' StepStart or StepResult mode.
    ''' </summary>
    Private m_CurrentPanel As PanelBase = Nothing

    ''' <summary>
    ''' Allow to use "First Step" Link label
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AllowFirstStep() As Boolean
        Get
            Return m_AllowFirstStep
        End Get
        Set(ByVal value As Boolean)
            m_AllowFirstStep = value
            ' The flag and the control's Enabled state are written together so the getter reports
            ' what the user can click. Setting lnkFirstStep.Enabled directly would let the two
            ' diverge; the other Allow properties follow the same pattern.
            lnkFirstStep.Enabled = value
        End Set
    End Property
    Private m_AllowFirstStep As Boolean = False

    ''' <summary>
    '''  Allow to use "Next" Button
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AllowNext() As Boolean
        Get
            Return m_AllowNext
        End Get
        Set(ByVal value As Boolean)
            m_AllowNext = value
            btnNext.Enabled = value
        End Set
    End Property
    Private m_AllowNext As Boolean = False

    ''' <summary>
    '''  Allow to use "Settings" Button 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AllowSetting() As Boolean
        Get
            Return m_AllowSetting
        End Get
        Set(ByVal value As Boolean)
            m_AllowSetting = value
            btnSetting.Enabled = value
        End Set
    End Property
    Private m_AllowSetting As Boolean = False

    ''' <summary>
    ''' Allow to use "Close" Button 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AllowClose() As Boolean
        Get
            Return m_AllowClose
        End Get
        Set(ByVal value As Boolean)
            m_AllowClose = value
            btnClose.Enabled = value
        End Set
    End Property
    Private m_AllowClose As Boolean = False

    ''' <summary>
    ''' Reads through WizardControl, which Load creates, so it is only usable after the form has
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property CurrentPos() As Integer
        Get
            Return WizardControl.CurrentStep
        End Get
    End Property

    ''' <summary>
    ''' Property to access WizardForm data from in the other class.
    ''' (Data access through by WizardControlInf class.)
    ''' </summary>
    ''' <value></value>
    ''' <returns>Settings Information.</returns>
    ''' <remarks></remarks>
    Public Property WizardOption() As OptionData
        Get
            Return m_OptionData
        End Get
        Set(ByVal value As OptionData)
            m_OptionData = value
        End Set
    End Property
    Private m_OptionData As OptionData = Nothing

    ''' <summary>
    ''' Property to access WizardForm data from in the other class.
    ''' (Data access through by WizardControlInf class.)
    ''' </summary>
    ''' <value></value>
    ''' <returns>Wizard control information.</returns>
    ''' <remarks></remarks>
    Public Property WizardControl() As WizardControlInfo
        Get
            Return m_WizardControlInfo
        End Get
        Set(ByVal value As WizardControlInfo)
            m_WizardControlInfo = value
        End Set
    End Property
    ''' <summary>
    ''' Replaced wholesale by Load and updated in place by ChangePanel through Copy. Being
    ''' Protected, it is also reachable from derived forms.
    ''' </summary>
    Protected m_WizardControlInfo As WizardControlInfo = Nothing

    ''' <summary>
    ''' Font applied to in common of WizardForm.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DefFont() As System.Drawing.Font
        Get
            Return m_DefFont
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_DefFont = value
        End Set
    End Property
    Private m_DefFont As System.Drawing.Font

    ''' <summary>
    ''' Font applied to in the current step. 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BoldBigFont() As System.Drawing.Font
        Get
            Return m_BoldBigFont
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_BoldBigFont = value
        End Set
    End Property
    Private m_BoldBigFont As System.Drawing.Font

    ''' <summary>
    ''' Decide to edit information of the output Program file.  
    ''' </summary>
    ''' <remarks></remarks>
    Private m_OutputSwitchKeyCheck As Boolean = False
    Public Property OutputSwitchKeyCheck() As Boolean
        Get
            Return m_OutputSwitchKeyCheck
        End Get
        Set(ByVal value As Boolean)
            m_OutputSwitchKeyCheck = value
        End Set
    End Property

    ''' <summary>
    ''' Single outlet for user actions; handlers tell them apart by the WizardAction in the event
    ''' args. The form moves to another step only when WizardShowProc or BeginsToExecuteStepAction
    ''' is called.
    ''' </summary>
    Public Event WizardUserAction As WizardUserActionDelegate
    Public Delegate Sub WizardUserActionDelegate(ByVal sender As Object, ByVal e As WizardActionEventArgs)
    ''' <summary>
    ''' Matches the signature of WizardShowProc and BeginsToExecuteStepAction.
    ''' </summary>
    Public Delegate Sub WizardShowDelegate(ByVal e As WizardControlInfo)

    ''' <summary>
    ''' WizardForm initial method
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Created first because Load reads fonts from it and the closing handler reads message
        ' strings from it.
        m_Resources = New ResourceAccess("VirtualRemoteToolAssist")
        OutputSwitchKeyCheck = False
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Set WizardForm position on display
    ''' </summary>
    ''' <remarks>If load previous window position, use previous window position.</remarks>
    Private Sub WizardForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Initialize font allocation
        DefFont = New Font(m_Resources.GetString("CommonFontName"), _
                           Single.Parse(m_Resources.GetString("CommonFontSize")), _
                           Drawing.FontStyle.Regular)
        ' Sizes go through Single.Parse with the current culture, so a resource value that does
        ' not parse throws here and aborts Load.
        BoldBigFont = New Font(m_Resources.GetString("CommonFontName"), _
                               Single.Parse(m_Resources.GetString("CommonFontSizeBig")), _
                               Drawing.FontStyle.Bold)
        FormFontInit(Me, DefFont)
        ' Manual start position lets the computed Left and Top take effect instead of being
        ' replaced by the form's start-position logic.
        StartPosition = FormStartPosition.Manual
        Dim ScreenWidth As Integer = SystemInformation.WorkingArea.Width
        Dim ScreenHeight As Integer = SystemInformation.WorkingArea.Height

        ' Centers on the working area using integer division: a 1920x1040 area and an 800x600 form
        ' give (560, 220). This is only the default handed to SetMainFormPosition, which recenters
        ' the form on a monitor.
        SetMainFormPosition(New Point((ScreenWidth - Me.Width) \ 2, _
                                      (ScreenHeight - Me.Height) \ 2))

        lblTitleWizard.Font = BoldBigFont

        ' Initial page panels
        Dim ImageFilePath As String = Directory.GetCurrentDirectory
        Dim ImageFileName As String
        ' Every panel sits at the same spot inside gbxPanel, and only one is hosted at a time.
        Dim DefaultPoint As New Point(2, 6)

        Dim panCmd1 As Panel1 = New Panel1()
        With panCmd1
            .Location = DefaultPoint
            ImageFileName = ImageFilePath & "\" & WizardOption.ImageProcedure(0)
            If File.Exists(ImageFileName) Then
                .Tag = "file:///" & ImageFileName
            Else
                Console.WriteLine("'" & ImageFileName & "' is not found.")
                .Tag = Nothing
            End If
        End With
        Me.m_Panels.Add(panCmd1)

        Dim panCmd2 As Panel2 = New Panel2()
        With panCmd2
            .Location = DefaultPoint
            ImageFileName = ImageFilePath & "\" & WizardOption.ImageProcedure(1)
            If File.Exists(ImageFileName) Then
                .Tag = "file:///" & ImageFileName
            Else
                Console.WriteLine("'" & ImageFileName & "' is not found.")
                .Tag = Nothing
            End If
        End With
        Me.m_Panels.Add(panCmd2)

        Dim panCmd3 As Panel3 = New Panel3()
        With panCmd3
            .Location = DefaultPoint
            ImageFileName = ImageFilePath & "\" & WizardOption.ImageProcedure(2)
            If File.Exists(ImageFileName) Then
                .Tag = "file:///" & ImageFileName
            Else
                Console.WriteLine("'" & ImageFileName & "' is not found.")
                .Tag = Nothing
            End If
        End With
        Me.m_Panels.Add(panCmd3)

        Dim panCmd4 As Panel4 = New Panel4()
        With panCmd4
            .Location = DefaultPoint
            ImageFileName = ImageFilePath & "\" & WizardOption.ImageProcedure(3)
            If File.Exists(ImageFileName) Then
                .Tag = "file:///" & ImageFileName
            Else
                Console.WriteLine("'" & ImageFileName & "' is not found.")
                .Tag = Nothing
            End If
        End With
        Me.m_Panels.Add(panCmd4)

        Dim panCmd5 As Panel5 = New Panel5()
        With panCmd5
            .Location = DefaultPoint
            ImageFileName = ImageFilePath & "\" & WizardOption.ImageProcedure(4)
            If File.Exists(ImageFileName) Then
                .Tag = "file:///" & ImageFileName
            Else
                Console.WriteLine("'" & ImageFileName & "' is not found.")
                .Tag = Nothing
            End If
        End With
        Me.m_Panels.Add(panCmd5)

        Dim panCmd6 As Panel6 = New Panel6()
        With panCmd6
            .Location = DefaultPoint
            ImageFileName = ImageFilePath & "\" & WizardOption.ImageProcedure(5)
            If File.Exists(ImageFileName) Then
                .Tag = "file:///" & ImageFileName
            Else
                Console.WriteLine("'" & ImageFileName & "' is not found.")
                .Tag = Nothing
            End If
        End With
        Me.m_Panels.Add(panCmd6)

        ' Created only after the panels, so WizardControl is Nothing until this line; the closing
        ' handler and CurrentPos read it.
        WizardControl = New WizardControlInfo()
        lblErrCode.Text = ""
        ' AssistFunc Used maps to unchecked and any other value maps to checked.
        ' chkAssistFunc_CheckedChanged uses the inverse mapping. Checking the box here fires that
        ' handler during Load, which rewrites AssistFunc to NotUsed and raises the AssistFunc
        ' action.
        If WizardOption.AssistFunc = OptionData.UseAssistStatus.Used Then
            chkAssistFunc.Checked = False
        Else
            chkAssistFunc.Checked = True
        End If
        ' The checkbox takes the error label's place. ChangePanel shows one or the other, the
        ' checkbox only on Step6.
        chkAssistFunc.Left = lblErrCode.Left
        chkAssistFunc.Top = lblErrCode.Top
        chkAssistFunc.Visible = False
        ' All four actions start disabled. Going through the properties keeps each flag and its
        ' control in agreement.
        AllowSetting = False
        AllowClose = False
        AllowNext = False
        AllowFirstStep = False
    End Sub

    Private Sub WizardForm_FormClosing(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim MsgTemplate As String
        Dim Title As String

        ' Only a user-initiated close asks for confirmation, and never on Step6. That includes
        ' btnClose, which calls Close. Other close reasons skip straight to cleanup.
        If e.CloseReason = CloseReason.UserClosing Then
            If WizardControl.CurrentStep <> WizardControlInfo.CurrentStepVal.Step6 Then
                Title = m_Resources.GetString("CommonAppName")
                MsgTemplate = m_Resources.GetString("CommonAppExitConfirmation")

                Dim Reply As DialogResult = MessageBox.Show(MsgTemplate, Title, _
                                          MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                If Reply = Windows.Forms.DialogResult.Cancel Then
                    ' Cancelling redraws the current panel in Refresh mode and stops the close
                    ' before any panel is disposed.
                    Dim panel As PanelBase = m_Panels(WizardControl.CurrentStep)
                    ChangePanel(ChangePanelType.Refresh, panel)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' Disposes every panel, including ones never hosted, then saves the position, and raises
        ' CloseExit last, after cleanup.
        For iLoop As Integer = 0 To m_Panels.Count - 1
            m_Panels(iLoop).Dispose()
        Next
        Dim RegAssist As RegAssistManager = New RegAssistManager()
        ' SetMainFormPosition reads this position back on the next load to choose a monitor.
        RegAssist.SetLastPosition(Me.Left, Me.Top)
        RaiseEvent WizardUserAction(Me, New WizardActionEventArgs(WizardActionEventArgs.WizardAction.CloseExit))
    End Sub

    Private Sub lnkFirstStep_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFirstStep.LinkClicked
        ' Everything is disabled before FirstStep is raised, so the user cannot click again while
        ' the handlers run.
        AllowNext = False
        AllowSetting = False
        AllowClose = False
        AllowFirstStep = False
        RaiseEvent WizardUserAction(Me, New WizardActionEventArgs(WizardActionEventArgs.WizardAction.FirstStep))
    End Sub

    Private Sub btnSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetting.Click
        Dim Settings As SettingsForm = New SettingsForm()
        Settings.OptionData = WizardOption
        Settings.ShowDialog(Me)

        If Settings.DialogResult = Windows.Forms.DialogResult.OK Then
            ' store "Output Switch Key" when return OK button.
            WizardOption.OutputSwitchKey = Settings.OptionData.OutputSwitchKey
            Dim panel As PanelBase = m_Panels(WizardControl.CurrentStep)
            ChangePanel(ChangePanelType.Refresh, panel)
            RaiseEvent WizardUserAction(Me, New WizardActionEventArgs(WizardActionEventArgs.WizardAction.SettingClick))
        End If
        Settings.Dispose()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim cancel As Boolean = False

        ' The current panel sees the step and options first and can set cancel. In that case
        ' nothing is disabled and no event is raised.
        Me.m_CurrentPanel.ButtonNextClick(cancel, WizardControl, WizardOption)

        If cancel = True Then
            Exit Sub
        End If

        ' Clears the error text and locks every control, including the assist checkbox, so nothing
        ' can be clicked while NextClick is handled.
        lblErrCode.Text = ""
        AllowNext = False
        AllowSetting = False
        AllowClose = False
        AllowFirstStep = False
        chkAssistFunc.Enabled = False
        Cursor = Cursors.WaitCursor
        m_CurrentPanel.Cursor = Cursors.WaitCursor
        ' DoEvents lets the disabled controls and the wait cursor paint before the NextClick
        ' handlers run on this thread.
        Application.DoEvents()
        RaiseEvent WizardUserAction(Me, New WizardActionEventArgs(WizardActionEventArgs.WizardAction.NextClick))

    End Sub

    Private Sub chkAssistFunc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAssistFunc.CheckedChanged
        ' Checked maps to NotUsed and unchecked maps to Used, the inverse of the mapping in
        ' WizardForm_Load.
        If chkAssistFunc.Checked = True Then
            WizardOption.AssistFunc = OptionData.UseAssistStatus.NotUsed
        Else
            WizardOption.AssistFunc = OptionData.UseAssistStatus.Used
        End If
        ' Raised on every change, including programmatic ones such as the one in Load, so handlers
        ' get AssistFunc even when the user did nothing.
        RaiseEvent WizardUserAction(Me, New WizardActionEventArgs(WizardActionEventArgs.WizardAction.AssistFunc))
    End Sub

    ''' <summary>
    ''' Central redraw: merges e into WizardControl, restyles the step list, and sets the counter
    ''' and error label. It then swaps the hosted panel unless refreshing, lets the panel redraw
    ''' itself and moves focus. The result is always True.
    ''' </summary>
    Private Function ChangePanel(ByVal ViewMode As ChangePanelType, _
                               ByVal nextPanel As PanelBase, _
                               Optional ByVal e As WizardControlInfo = Nothing) As Boolean

        If e IsNot Nothing Then
            WizardControl.Copy(e)
        End If

        ' All twelve labels return to the default font first, so that after the Select Case only
        ' the current step's pair is bold.
        lblProcedureStep1.Font = DefFont
        lblProcedureExplanation1.Font = DefFont
        lblProcedureStep2.Font = DefFont
        lblProcedureExplanation2.Font = DefFont
        lblProcedureStep3.Font = DefFont
        lblProcedureExplanation3.Font = DefFont
        lblProcedureStep4.Font = DefFont
        lblProcedureExplanation4.Font = DefFont
        lblProcedureStep5.Font = DefFont
        lblProcedureExplanation5.Font = DefFont
        lblProcedureStep6.Font = DefFont
        lblProcedureExplanation6.Font = DefFont

        ' For step n, the nth pair is bold and finish marks show for steps 1 to n-1. The First
        ' Step link is hidden only on Step1. A CurrentStep outside Step1 to Step6 leaves every
        ' label in the default font and the finish marks as they were.
        Select Case WizardControl.CurrentStep
            Case WizardControlInfo.CurrentStepVal.Step1
                lblProcedureStep1.Font = BoldBigFont
                lblProcedureExplanation1.Font = BoldBigFont
                lnkFirstStep.Visible = False
                lblFinishStep1.Visible = False
                lblFinishStep2.Visible = False
                lblFinishStep3.Visible = False
                lblFinishStep4.Visible = False
                lblFinishStep5.Visible = False
                lblFinishStep6.Visible = False


            Case WizardControlInfo.CurrentStepVal.Step2
                lblProcedureStep2.Font = BoldBigFont
                lblProcedureExplanation2.Font = BoldBigFont
                lnkFirstStep.Visible = True
                lblFinishStep1.Visible = True
                lblFinishStep2.Visible = False
                lblFinishStep3.Visible = False
                lblFinishStep4.Visible = False
                lblFinishStep5.Visible = False
                lblFinishStep6.Visible = False

            Case WizardControlInfo.CurrentStepVal.Step3
                lblProcedureStep3.Font = BoldBigFont
                lblProcedureExplanation3.Font = BoldBigFont
                lnkFirstStep.Visible = True
                lblFinishStep1.Visible = True
                lblFinishStep2.Visible = True
                lblFinishStep3.Visible = False
                lblFinishStep4.Visible = False
                lblFinishStep5.Visible = False
                lblFinishStep6.Visible = False

            Case WizardControlInfo.CurrentStepVal.Step4
                lblProcedureStep4.Font = BoldBigFont
                lblProcedureExplanation4.Font = BoldBigFont
                lnkFirstStep.Visible = True
                lblFinishStep1.Visible = True
                lblFinishStep2.Visible = True
                lblFinishStep3.Visible = True
                lblFinishStep4.Visible = False
                lblFinishStep5.Visible = False
                lblFinishStep6.Visible = False

            Case WizardControlInfo.CurrentStepVal.Step5
                lblProcedureStep5.Font = BoldBigFont
                lblProcedureExplanation5.Font = BoldBigFont
                lnkFirstStep.Visible = True
                lblFinishStep1.Visible = True
                lblFinishStep2.Visible = True
                lblFinishStep3.Visible = True
                lblFinishStep4.Visible = True
                lblFinishStep5.Visible = False
                lblFinishStep6.Visible = False

            Case WizardControlInfo.CurrentStepVal.Step6
                lblProcedureStep6.Font = BoldBigFont
                lblProcedureExplanation6.Font = BoldBigFont
                lnkFirstStep.Visible = True
                lblFinishStep1.Visible = True
                lblFinishStep2.Visible = True
                lblFinishStep3.Visible = True
                lblFinishStep4.Visible = True
                lblFinishStep5.Visible = True
                lblFinishStep6.Visible = False

        End Select

        ' CurrentStep serves as a zero-based index, as m_Panels(e.CurrentStep) does, so index 2
        ' shows "3/6".
        lblTitleStepNo.Text = String.Format("{0}/{1}", WizardControl.CurrentStep + 1, LAST_PANEL_INDEX + 1)

        ' The error label is cleared for StepStart and for a zero ErrCode. Otherwise ErrCode is
        ' formatted into the CommonErrCode2 resource string.
        If ViewMode <> ChangePanelType.StepStart Then
            If WizardControl.ErrCode <> 0 Then
                Me.lblErrCode.Text = String.Format(m_Resources.GetString("CommonErrCode2"), WizardControl.ErrCode)
            Else
                Me.lblErrCode.Text = ""
            End If
        Else
            Me.lblErrCode.Text = ""
        End If

        ' The assist checkbox is locked while a step is starting and usable for results and
        ' refreshes.
        If ViewMode = ChangePanelType.StepStart Then
            chkAssistFunc.Enabled = False
        Else
            chkAssistFunc.Enabled = True
        End If

        If WizardControl.CurrentStep = WizardControlInfo.CurrentStepVal.Step6 Then
            Me.chkAssistFunc.Visible = True
            Me.lblErrCode.Visible = False
        Else
            Me.chkAssistFunc.Visible = False
            Me.lblErrCode.Visible = True
        End If

        ' Refresh keeps the hosted panel and ignores nextPanel. Otherwise the old panel is removed
        ' from gbxPanel without being disposed, so it can be hosted again later.
        If ViewMode <> ChangePanelType.Refresh Then

            If m_CurrentPanel IsNot Nothing Then
                Me.gbxPanel.Controls.Remove(m_CurrentPanel)
            End If
            m_CurrentPanel = nextPanel
            Me.gbxPanel.Controls.Add(nextPanel)


            m_CurrentPanel.TabStop = False  ' Unselect focus on control in Panel

        End If

        Activate()

        ' Runs after the panel is hosted and WizardControl is updated, so the panel sees the
        ' current step state and ViewMode.
        m_CurrentPanel.PanelChange(ViewMode, WizardControl, WizardOption)
        Refresh()

        ' when disable Next button, select disable on button and change the focus on Close button.   
        If btnNext.Enabled Then
            ActiveControl = btnNext
        Else
            ActiveControl = btnClose
        End If
        ' Focus is picked after PanelChange, so it follows whatever enabled state btnNext has at
        ' that point.
        ActiveControl.Focus()
        Return True

    End Function

    ''' <summary>
    ''' Shows a step's result. A CurrentStep below 0 or above 5 is ignored silently. Otherwise the
    ''' matching panel is hosted in StepResult mode, with e copied into WizardControl.
    ''' </summary>
    Public Sub WizardShowProc(ByVal e As WizardControlInfo)
        ' Initial page index
        If e.CurrentStep < 0 Or e.CurrentStep > LAST_PANEL_INDEX Then
            Exit Sub
        End If
        Dim panel As PanelBase = m_Panels(e.CurrentStep)
        ChangePanel(ChangePanelType.StepResult, panel, e)
    End Sub

    ''' <summary>
    ''' Same range check and panel lookup as WizardShowProc, but in StepStart mode. That mode clears
    ''' the error text and disables the assist checkbox while the step runs.
    ''' </summary>
    Public Sub BeginsToExecuteStepAction(ByVal e As WizardControlInfo)
        If e.CurrentStep < 0 Or e.CurrentStep > LAST_PANEL_INDEX Then
            Exit Sub
        End If
        Dim panel As PanelBase = m_Panels(e.CurrentStep)
        ChangePanel(ChangePanelType.StepStart, panel, e)
    End Sub
    

    ''' <summary>
    ''' Chooses a monitor from the saved position, or from DefPoint, then centers the form on that
    ''' monitor. The saved point only selects the monitor and is never the final location.
    ''' </summary>
    Private Sub SetMainFormPosition(ByVal DefPoint As Point)
        Dim hMonitor As Integer
        Dim newPosX As Integer = DefPoint.X
        Dim newPosY As Integer = DefPoint.Y
        Dim ActiveScreen As EnumMonitors.monRECT
        Dim Dest As EnumMonitors.monRECT

        Dim RegAssist As RegAssistManager = New RegAssistManager()
        ' newPosX and newPosY start as DefPoint and are passed to GetLastPosition, which may
        ' replace them with the position saved on close.
        RegAssist.GetLastPosition(newPosX, newPosY)

        ' Get Active monitor info
        Dim ActiveMonitor As New EnumMonitors.MONITORINFOEX()
        With ActiveScreen
            .Left_Renamed = newPosX
            .Right_Renamed = (newPosX + Me.Width)
            .Top = newPosY
            .Bottom = (newPosY + Me.Height)
        End With

        ' The form-sized rectangle at the candidate point selects the monitor. A zero handle means
        ' no monitor matched, and the fallback fills ActiveMonitor from the primary monitor
        ' instead.
        hMonitor = EnumMonitors.GetDisplayMonitorInfoFromRect(ActiveScreen, ActiveMonitor, EnumMonitors.MONITOR_DEFAULTTONULL)
        If hMonitor = 0 Then
            EnumMonitors.GetDisplayMonitorInfo(0, ActiveMonitor, EnumMonitors.MONITOR_DEFAULTTOPRIMARY)
        End If

        ' Set workScreen info from MonitorInfo
        With Dest
            .Left_Renamed = ActiveMonitor.rcMonitor.Left_Renamed
            .Right_Renamed = ActiveMonitor.rcMonitor.Right_Renamed
            .Top = ActiveMonitor.rcMonitor.Top
            .Bottom = ActiveMonitor.rcMonitor.Bottom
        End With

        ' Set the Wizard position for the working screen of the run.
        Dim workY As Integer = Dest.Bottom - Dest.Top
        Me.Top = Dest.Top + (workY - Me.Height) \ 2
        Dim workX As Integer = Dest.Right_Renamed - Dest.Left_Renamed
        Me.Left = Dest.Left_Renamed + (workX - Me.Width) \ 2
    End Sub

    ''' <summary>
    ''' Re-resolves each panel's image after the options change. It applies Load's path and Tag rule
    ''' to all six panels, then points picProcedureImage at the Tag.
    ''' </summary>
    Public Sub PanelImageFileRefresh(ByVal e As OptionData)
        Dim ImageFilePath As String = Directory.GetCurrentDirectory
        Dim panel As PanelBase
        Dim ImageFileName As String

        For iLoop As Integer = 0 To WizardForm.LAST_PANEL_INDEX
            panel = Me.m_Panels(iLoop)
            ImageFileName = ImageFilePath & "\" & e.ImageProcedure(iLoop)
            If File.Exists(ImageFileName) Then
                panel.Tag = "file:///" & ImageFileName
            Else
                Console.WriteLine("'" & ImageFileName & "' is not found.")
                panel.Tag = Nothing
            End If

            ' A failure while setting ImageLocation is logged and the location cleared. Either
            ' way, Finally leaves the picture hidden with WaitOnLoad on, so a later load runs
            ' synchronously.
            Try
                If panel.Tag IsNot Nothing Then
                    panel.picProcedureImage.ImageLocation = CType(panel.Tag, String)
                Else
                    panel.picProcedureImage.ImageLocation = Nothing
                End If
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                panel.picProcedureImage.ImageLocation = Nothing
            Finally
                ' Initialize the PictureImage control.
                panel.picProcedureImage.WaitOnLoad = True
                panel.picProcedureImage.Visible = False
            End Try
        Next
    End Sub
End Class
