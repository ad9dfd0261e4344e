''' <summary>
''' Last step: setup is complete. Next stays disabled; Close ends the wizard and starts the remote
''' tool.
''' </summary>
Public Class Panel6
    Inherits VirtualRemoteToolAssist.PanelBase

    Private Sub Panel6_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call MyBase.PaneInit(Me)
        Call MyBase.LayoutSingleText()
    End Sub

    Public Overrides Sub PanelChange(ByVal ViewMode As WizardForm.ChangePanelType, ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)
        MyBase.PanelChange(ViewMode, WzdCtl, WzdOpt)

        ShowStepMessage(ResAccess.GetString("StepMsgFinish"), ResAccess.GetString("StepMsgFinishDetail"), ResAccess.GetString("StepMsgClickClose"), True)
        SetWizardButtons(True, False, True, True)
    End Sub

    ''' <summary>
    ''' There is no step after this one, so Next is cancelled.
    ''' </summary>
    Public Overrides Sub ButtonNextClick(ByRef Cancel As Boolean, ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)
        Cancel = True
    End Sub

End Class
