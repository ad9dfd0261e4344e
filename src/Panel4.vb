''' <summary>
''' Input step. While the projector's input is switched to WzdOpt.InputTerminalName, a waiting
''' message shows with navigation locked; then the message for WzdCtl.CommResult.
''' </summary>
Public Class Panel4
    Inherits VirtualRemoteToolAssist.PanelBase

    Private Sub Panel4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call MyBase.PaneInit(Me)
        Call MyBase.LayoutSingleText()
    End Sub

    Public Overrides Sub PanelChange(ByVal ViewMode As WizardForm.ChangePanelType, ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)
        MyBase.PanelChange(ViewMode, WzdCtl, WzdOpt)

        If ViewMode = WizardForm.ChangePanelType.StepStart Then
            'ステップの初期お知らせ表示
            ShowStepMessage(String.Format(ResAccess.GetString("StepMsgInputSwitch"), WzdOpt.InputTerminalName), "", "", False)
            SetWizardButtons(False, False, False, False)
        Else
            If WzdCtl.CommResult = WizardControlInfo.WizardCondition.ErrPicMuteOn Then
                ShowStepMessage(ResAccess.GetString("StepMsgPicMuteOn"), ResAccess.GetString("StepMsgPicMuteOnDetail"), ResAccess.GetString("StepMsgClickNext"), True)
            Else
                ShowStepMessage(ResAccess.GetString("StepMsgInputTermErr"), String.Format(ResAccess.GetString("StepMsgInputTermErrDetail"), WzdOpt.InputTerminalName), ResAccess.GetString("StepMsgClickNext"), True)
            End If
            SetWizardButtons(True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Next switches the input again. Cancel is left as passed.
    ''' </summary>
    Public Overrides Sub ButtonNextClick(ByRef Cancel As Boolean, ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)
        ShowStepMessage(String.Format(ResAccess.GetString("StepMsgInputSwitch"), WzdOpt.InputTerminalName), "", "", False)
    End Sub

End Class
