''' <summary>
''' Next runs the wizard's steps on the simulated projector (stubs/native), with short waits.
''' </summary>
Public Class StepTests

    ''' <summary>
    ''' Each setting is NAME=value, with the name taken before the first '=' and the value after it.
    ''' These variables are set after ResetState has cleared the old PJSIM_ variables and written
    ''' the short waits.
    ''' </summary>
    Private Shared Sub Simulate(ByVal ParamArray settings() As String)
        ResetState(ShortWaits)
        For Each setting As String In settings
            Environment.SetEnvironmentVariable(setting.Split("="c)(0), setting.Split("="c)(1))
        Next
    End Sub

    <Fact>
    Public Sub WholeRunEndsOnStep6AndCloseStartsTheRemoteTool()
        ' The projector starts off, with a signal present, so a single Next carries the wizard
        ' from step 1 through power-on and input switching to step 5.
        Simulate("PJSIM_POWER=off", "PJSIM_INPUT=2", "PJSIM_SIGNAL=1")

        RunWizard({"/WIZARD"},
            Sub(wizard)
                ClickNext(wizard)
                Assert.Equal("5/6", wizard.lblTitleStepNo.Text)
                Assert.Equal(Res("StepMsgOutputSwitch"), ShownPanel(wizard).lblInfo.Text)
                ' No OutputSwitchKey is in the INI, yet F3 is shown, so the default key value is
                ' 2, because Panel5 names the key with item key+1 of the Settings list.
                Assert.Equal(String.Format(Res("StepMsgPressKey"), "F3"), ShownPanel(wizard).lblInfoCaseADetail.Text)
                ' The type, sub id and version read from the simulated projector are kept on
                ' WizardControl for the profile lookup.
                Assert.Equal({&H21, 1, 3}, {wizard.WizardControl.PJTypeId, wizard.WizardControl.PJTypeSubId, wizard.WizardControl.PJTypeVersion})

                ClickNext(wizard)
                Assert.Equal("6/6", wizard.lblTitleStepNo.Text)
                Assert.False(wizard.btnNext.Enabled)
                ' Checking the box before Close should store NotUsed, which the assertion after
                ' the run reads back.
                wizard.chkAssistFunc.Checked = True
                wizard.btnClose.PerformClick()
                Assert.True(wizard.IsDisposed)
            End Sub)
        Assert.Equal({"/WIZARD"}, RemoteToolArgs(1))
        ' The variable starts at -1, so a status that was never saved would leave -1 and fail the
        ' assertion.
        Dim assistFunc As Integer = -1
        Call New RegAssistManager().GetAssistFunc(assistFunc)
        Assert.Equal(OptionData.UseAssistStatus.NotUsed, CType(assistFunc, OptionData.UseAssistStatus))
    End Sub

    ''' <summary>
    ''' In each row, result is the expected CommResult: values below -1000 are wizard conditions,
    ''' and -1 is a communication error whose code is kept in ErrCode.
    ''' </summary>
    <Theory>
    <InlineData("PJSIM_FOUND=0", -1007, 0, "StepMsgConnectACCable")>
    <InlineData("PJSIM_INUSE=1", -1006, 0, "StepMsgSharingViolation")>
    <InlineData("PJSIM_TYPE=0x22", -1008, 0, "StepMsgVRTSupportPJ")>
    <InlineData("PJSIM_COMMERR=121", -1, 121, "StepMsgConnectACCable")>
    Public Sub Step2ShowsWhyTheProjectorCannotBeUsed(ByVal setting As String, ByVal result As Integer, ByVal errCode As Integer, ByVal text As String)
        Simulate(setting)

        RunWizard({"/WIZARD"},
            Sub(wizard)
                ' Answering OK closes any message box so that Next can return, and Captions
                ' records whether the application's box appeared.
                Using answerer As New DialogAnswerer(Sub(dialog) dialog.DialogResult = DialogResult.OK)
                    ClickNext(wizard)
                    ' only a communication error is told in a message box
                    Assert.Equal(result > -1000, answerer.Captions.Contains(Res("CommonAppName")))
                End Using
                Assert.Equal("2/6", wizard.lblTitleStepNo.Text)
                Assert.Equal(result, wizard.WizardControl.CommResult)
                Assert.Equal(errCode, wizard.WizardControl.ErrCode)
                Dim panel As Panel2 = CType(ShownPanel(wizard), Panel2)
                ' Panel2 puts the reason in one of three labels depending on the case, so any of
                ' them may hold the text.
                Assert.Contains(Res(text), {panel.lblInfoCaseADetail.Text, panel.lblInfoCaseBItem1Detail.Text, panel.lblInfoCaseBItem3Detail.Text})
                Assert.True(wizard.btnNext.Enabled)
            End Sub)
    End Sub

    ''' <summary>
    ''' Cooling stops step 3 with no error code, while projector error 5 gives -1010 with that code
    ''' shown beside the power-check text.
    ''' </summary>
    <Theory>
    <InlineData("PJSIM_POWER=cooling", -1002, 0, "StepMsgPJCooling")>
    <InlineData("PJSIM_ERROR=5", -1010, 5, "StepMsgPJPowerCheck")>
    Public Sub Step3StopsOnCoolingAndOnTimeout(ByVal setting As String, ByVal result As Integer, ByVal errCode As Integer, ByVal text As String)
        Simulate(setting)

        RunWizard({"/WIZARD"},
            Sub(wizard)
                ClickNext(wizard)
                Assert.Equal("3/6", wizard.lblTitleStepNo.Text)
                Assert.Equal(result, wizard.WizardControl.CommResult)
                Assert.Equal(Res(text), ShownPanel(wizard).lblInfo.Text)
                ' The error label stays empty when ErrCode is 0.
                Assert.Equal(If(errCode = 0, "", String.Format(Res("CommonErrCode2"), errCode)), wizard.lblErrCode.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Step4StopsWhenTheInputIsNotSwitched()
        Simulate()
        Dim folder As String = NewFolder()
        WriteProfile(folder, "258-0017-686-1-5F", "210103", "05H")
        ' The working folder is set after Simulate because ResetState sets it back to the program
        ' folder; the profile there has input code 05H and the input name PC IN.
        Directory.SetCurrentDirectory(folder)

        RunWizard({"/WIZARD"},
            Sub(wizard)
                ClickNext(wizard)
                Assert.Equal("4/6", wizard.lblTitleStepNo.Text)
                Assert.Equal(WizardControlInfo.WizardCondition.ErrInputTerm, CType(wizard.WizardControl.CommResult, WizardControlInfo.WizardCondition))
                Assert.Equal(String.Format(Res("StepMsgInputTermErrDetail"), "PC IN"), ShownPanel(wizard).lblInfoCaseADetail.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Step5AsksForTheKeyAgainUntilTheSignalIsThere()
        ' With this setting, step 5 finds no signal.
        Simulate("PJSIM_SIGNAL=3")

        RunWizard({"/WIZARD"},
            Sub(wizard)
                ' The first Next runs to step 5, and the second checks the signal again and asks
                ' for the key again.
                ClickNext(wizard)
                ClickNext(wizard)
                Assert.Equal("5/6", wizard.lblTitleStepNo.Text)
                Assert.Equal(Res("StepMsgNoSignal"), ShownPanel(wizard).lblInfo.Text)
                Assert.Equal(String.Format(Res("StepMsgPressKeyAgain"), "F3"), ShownPanel(wizard).lblInfoCaseADetail.Text)

                ' the user switches the computer's output to the projector's input
                Environment.SetEnvironmentVariable("PJSIM_SIGNAL", "1")
                ' With the signal now present, this Next passes on to step 6 in the same run.
                ClickNext(wizard)
                Assert.Equal("6/6", wizard.lblTitleStepNo.Text)
            End Sub)
    End Sub

End Class
