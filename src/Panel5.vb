''' <summary>
''' Output step. The user switches the computer's output to the projector with the output switch
''' key WzdOpt.OutputSwitchKey (-1: none, 0 to 11: F1 to F12), and Next checks the signal.
''' </summary>
Public Class Panel5
    Inherits VirtualRemoteToolAssist.PanelBase

    ''' <summary>The key names as the Settings dialog lists them</summary>
    Private m_KeyNames As ResourceAccess = New ResourceAccess("SettingsForm")

    Private Sub Panel5_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call MyBase.PaneInit(Me)
        Call MyBase.LayoutSingleText()
    End Sub

    Public Overrides Sub PanelChange(ByVal ViewMode As WizardForm.ChangePanelType, ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)
        Dim Info As String
        Dim Detail As String

        MyBase.PanelChange(ViewMode, WzdCtl, WzdOpt)

        If ViewMode = WizardForm.ChangePanelType.StepStart Then
            'ステップの初期お知らせ表示
            ShowStepMessage(ResAccess.GetString("StepMsgSignalCheck"), "", "", False)
            SetWizardButtons(False, False, False, False)
        Else
            If WzdCtl.CommResult = WizardControlInfo.WizardCondition.ErrNoSignal Then
                Info = ResAccess.GetString("StepMsgNoSignal")
                Detail = ResAccess.GetString("StepMsgPressKeyAgain")
            Else
                Info = ResAccess.GetString("StepMsgOutputSwitch")
                Detail = ResAccess.GetString("StepMsgPressKey")
            End If
            ' Without a key the user is sent to Settings. Refresh after Settings shows the new key.
            If OptionData.OutputSwitchKeyVal.F1 <= WzdOpt.OutputSwitchKey And WzdOpt.OutputSwitchKey <= OptionData.OutputSwitchKeyVal.F12 Then
                Detail = String.Format(Detail, m_KeyNames.GetString("cboOutSwKey.Items" & (WzdOpt.OutputSwitchKey + 1).ToString()))
            Else
                Detail = ResAccess.GetString("StepMsgNoKey")
            End If
            ShowStepMessage(Info, Detail, ResAccess.GetString("StepMsgClickNext"), True)
            SetWizardButtons(True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Next checks the projector's signal. Cancel is left as passed.
    ''' </summary>
    Public Overrides Sub ButtonNextClick(ByRef Cancel As Boolean, ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)
        ShowStepMessage(ResAccess.GetString("StepMsgSignalCheck"), "", "", False)
    End Sub

End Class
