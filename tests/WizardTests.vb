Imports Microsoft.Win32

''' <summary>
''' /WIZARD: the wizard's start and the actions handled beside the steps.
''' </summary>
Public Class WizardTests

    <Fact>
    Public Sub WizardStartShowsStep1WithTheProfileIniAndRegistryValues()
        ' These INI values are written first, and the registry value is written after, since
        ' ResetState deletes the key.
        ResetState("ControlNo=2", "OutputSwitchKey=5", "InputTerminalNameEng=PC IN")
        Call New RegAssistManager().SetAssistFunc(OptionData.UseAssistStatus.NotUsed)

        ' /L=ENG makes the wizard take the English images and the English input name.
        RunWizard({"/WIZARD", "/L=ENG"},
            Sub(wizard)
                Assert.Equal("1/6", wizard.lblTitleStepNo.Text)
                Assert.IsType(Of Panel1)(ShownPanel(wizard))
                Assert.Equal(Res("StepMsgWelcome"), ShownPanel(wizard).lblInfo.Text)
                Assert.True(wizard.btnNext.Enabled)
                ' centred on the monitor that the saved or default point falls on
                Assert.Equal((Screen.PrimaryScreen.Bounds.Width - wizard.Width) \ 2, wizard.Left)
                With wizard.WizardOption
                    Assert.Equal("VRT_Step1_E.png", .ImageProcedure(0))
                    Assert.Equal(2, .ControlNo)
                    Assert.Equal(5, .OutputSwitchKey)
                    ' PowerOnProcTimeout is not in the INI, so its default of 180 reaches the
                    ' options.
                    Assert.Equal(180, .PowerOnProcTimeout)
                    Assert.Equal("PC IN", .InputTerminalName)
                End With
                ' The stored NotUsed shows as the box checked, matching the step-6 test where a
                ' checked box stores NotUsed.
                Assert.True(wizard.chkAssistFunc.Checked)
            End Sub)
    End Sub

    <Fact>
    Public Sub JapaneseStartTakesTheJapaneseNameAndImagesWhereTheyExist()
        ResetState()
        Dim folder As String = NewFolder()
        ' Only the Japanese step-1 image exists in the working folder; it is taken with its file
        ' name case kept, and step 2 falls back to the English file.
        File.WriteAllText(Path.Combine(folder, "VRT_Step1_J.PNG"), "")
        Directory.SetCurrentDirectory(folder)

        RunWizard({"/WIZARD", "/J"},
            Sub(wizard)
                Assert.Equal("VRT_Step1_J.PNG", wizard.WizardOption.ImageProcedure(0))
                Assert.Equal("VRT_Step2_E.png", wizard.WizardOption.ImageProcedure(1))
                Assert.Equal("コンピュータ１", wizard.WizardOption.InputTerminalName)
            End Sub)
    End Sub

    <Fact>
    Public Sub SettingsOkSavesTheKeyForTheNextStart()
        ResetState()

        RunWizard({"/WIZARD"},
            Sub(wizard)
                Using New DialogAnswerer(Sub(dialog)
                                             Dim settings As SettingsForm = CType(dialog, SettingsForm)
                                             ' Index 8 is F8, which the INI stores as 7, so the
                                             ' list runs one ahead of the stored value and index 0
                                             ' stands for -1, no key.
                                             settings.cboOutSwKey.SelectedIndex = 8
                                             settings.btnOk.PerformClick()
                                         End Sub)
                    ' btnSetting opens Settings modally, and the answerer's timer picks the key
                    ' and presses OK while the dialog runs.
                    wizard.btnSetting.PerformClick()
                End Using
                Assert.Equal(OptionData.OutputSwitchKeyVal.F8, CType(wizard.WizardOption.OutputSwitchKey, OptionData.OutputSwitchKeyVal))
            End Sub)
        ' OK writes the key to the INI, so a new AssistIniManager reads it back after the wizard
        ' has closed.
        Assert.Contains("OutputSwitchKey=7", File.ReadAllLines(IniFile))
        Assert.Equal(7, New AssistIniManager().OutputSwitchKey)
    End Sub

    <Fact>
    Public Sub FirstStepBringsStep1Back()
        ResetState()
        ' With no projector found, the wizard stays on step 2, from where the first-step link is
        ' tried.
        Environment.SetEnvironmentVariable("PJSIM_FOUND", "0")

        RunWizard({"/WIZARD"},
            Sub(wizard)
                ClickNext(wizard)
                Assert.Equal("2/6", wizard.lblTitleStepNo.Text)
                ' The link is clicked by calling LinkLabel's protected OnLinkClicked with its
                ' first link, as a user's click would.
                ClickFirstStep(wizard)
                Assert.Equal("1/6", wizard.lblTitleStepNo.Text)
                Assert.IsType(Of Panel1)(ShownPanel(wizard))
            End Sub)
    End Sub

    <Fact>
    Public Sub CloseAsksFirstAndEndsWithThePositionSaved()
        ResetState()

        RunWizard({"/WIZARD"},
            Sub(wizard)
                ' Cancel on the confirmation box leaves the wizard open, and the single caption
                ' shows the application's box was the only dialog.
                Using answerer As New DialogAnswerer(Sub(dialog) dialog.DialogResult = DialogResult.Cancel)
                    wizard.btnClose.PerformClick()
                    Assert.Equal({Res("CommonAppName")}, answerer.Captions)
                End Using
                Assert.True(wizard.Visible)

                ' The left edge read before closing must equal the LastPositionX that closing
                ' saves.
                Dim left As Integer = wizard.Left
                Using New DialogAnswerer(Sub(dialog) dialog.DialogResult = DialogResult.OK)
                    wizard.btnClose.PerformClick()
                End Using
                Assert.True(wizard.IsDisposed)
                Assert.Equal(left, CInt(Registry.CurrentUser.OpenSubKey(RegKeyName).GetValue("LastPositionX")))
            End Sub)
        ' time enough for a remote tool that was started to write its file
        Threading.Thread.Sleep(5000)
        Assert.False(File.Exists(ArgsFile), "no remote tool before step 6")
    End Sub

End Class
