''' <summary>
''' Power-on step. While the projector is turned on, a waiting message shows with navigation
''' locked; then the message for WzdCtl.CommResult.
''' </summary>
Public Class Panel3
    Inherits VirtualRemoteToolAssist.PanelBase

    Private Sub Panel3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call MyBase.PaneInit(Me)
        Call MyBase.LayoutSingleText()
    End Sub

    Public Overrides Sub PanelChange(ByVal ViewMode As WizardForm.ChangePanelType, ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)
        MyBase.PanelChange(ViewMode, WzdCtl, WzdOpt)

        If ViewMode = WizardForm.ChangePanelType.StepStart Then
            'ステップの初期お知らせ表示
            ShowStepMessage(ResAccess.GetString("StepMsgPowerOn"), "", "", False)
            SetWizardButtons(False, False, False, False)
        Else
            ' Cooling needs only time; every other result asks the user to check the power.
            If WzdCtl.CommResult = WizardControlInfo.WizardCondition.ErrCooling Then
                ShowStepMessage(ResAccess.GetString("StepMsgPJCooling"), ResAccess.GetString("StepMsgPJCoolingDetail"), ResAccess.GetString("StepMsgClickNext"), True)
            Else
                ShowStepMessage(ResAccess.GetString("StepMsgPJPowerCheck"), ResAccess.GetString("StepMsgPJPowerCheckDetail"), ResAccess.GetString("StepMsgClickNext"), True)
            End If
            SetWizardButtons(True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Next turns the projector on again. Cancel is left as passed.
    ''' </summary>
    Public Overrides Sub ButtonNextClick(ByRef Cancel As Boolean, ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)
        ShowStepMessage(ResAccess.GetString("StepMsgPowerOn"), "", "", False)
    End Sub

End Class
