''' <summary>
''' /DEMO: the wizard without the projector, beside the resource-check window.
''' </summary>
Public Class DemoTests

    ''' <summary>
    ''' With /DEMO the resource-check window opens beside the wizard and is owned by it; Single
    ''' fails the test when there is no such window or there are several.
    ''' </summary>
    <Fact>
    Public Sub ViewShowsTheChosenStepWithItsConditionAndErrorCode()
        ResetState()

        RunWizard({"/DEMO"},
            Sub(wizard)
                Dim check As DbgResourceCheck = Application.OpenForms.OfType(Of DbgResourceCheck)().Single()
                Assert.Same(wizard, check.Owner)

                ' With CheckBox1 checked, one Next stops on step 2 with Next disabled.
                check.CheckBox1.Checked = True
                ClickNext(wizard)
                Assert.Equal("2/6", wizard.lblTitleStepNo.Text)
                Assert.False(wizard.btnNext.Enabled)

                check.ComboBox1.SelectedItem = WizardControlInfo.CurrentStepVal.Step2
                check.ComboBox2.SelectedItem = WizardControlInfo.WizardCondition.ErrNotSupportPJ
                check.TextBox1.Text = "255"
                check.TextBox2.Text = "3"
                ' Button1 shows the step picked in ComboBox1 with the condition from ComboBox2 and
                ' the error code from TextBox1, so the not-supported text and 255 formatted by
                ' CommonErrCode2 are expected.
                check.Button1.PerformClick()
                Dim panel As Panel2 = CType(ShownPanel(wizard), Panel2)
                Assert.Equal(Res("StepMsgVRTSupportPJ"), panel.lblInfoCaseBItem3Detail.Text)
                Assert.True(panel.lblVRTSupportPJDetailed.Visible)
                Assert.Equal(String.Format(Res("CommonErrCode2"), 255), wizard.lblErrCode.Text)

                ' Unchecked, Next runs on again: from step 2 to 5/6, then to 6/6.
                check.CheckBox1.Checked = False
                ClickNext(wizard)
                Assert.Equal("5/6", wizard.lblTitleStepNo.Text)
                ClickNext(wizard)
                Assert.Equal("6/6", wizard.lblTitleStepNo.Text)
            End Sub)
    End Sub

End Class
