<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WizardForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WizardForm))
        Me.lblProcedureStep4 = New System.Windows.Forms.Label
        Me.lblProcedureExplanation4 = New System.Windows.Forms.Label
        Me.lblProcedureSeparator4 = New System.Windows.Forms.Label
        Me.lblProcedureExplanation5 = New System.Windows.Forms.Label
        Me.lblProcedureSeparator5 = New System.Windows.Forms.Label
        Me.gbxPanel = New System.Windows.Forms.GroupBox
        Me.chkAssistFunc = New System.Windows.Forms.CheckBox
        Me.lblErrCode = New System.Windows.Forms.Label
        Me.lblLine = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.lblProcedureStep5 = New System.Windows.Forms.Label
        Me.lblTitleSeparator = New System.Windows.Forms.Label
        Me.lblProcedureStep6 = New System.Windows.Forms.Label
        Me.lblProcedureExplanation6 = New System.Windows.Forms.Label
        Me.lblProcedureSeparator6 = New System.Windows.Forms.Label
        Me.lnkFirstStep = New System.Windows.Forms.LinkLabel
        Me.lblProcedureSeparator1 = New System.Windows.Forms.Label
        Me.lblProcedureStep2 = New System.Windows.Forms.Label
        Me.lblProcedureStep1 = New System.Windows.Forms.Label
        Me.lblTitleWizard = New System.Windows.Forms.Label
        Me.btnSetting = New System.Windows.Forms.Button
        Me.lblProcedureExplanation1 = New System.Windows.Forms.Label
        Me.lblProcedureExplanation2 = New System.Windows.Forms.Label
        Me.lblProcedureSeparator2 = New System.Windows.Forms.Label
        Me.lblProcedureStep3 = New System.Windows.Forms.Label
        Me.lblProcedureExplanation3 = New System.Windows.Forms.Label
        Me.lblProcedureSeparator3 = New System.Windows.Forms.Label
        Me.lblTitleStepNo = New System.Windows.Forms.Label
        Me.lblTitleStep = New System.Windows.Forms.Label
        Me.lblFinishStep1 = New System.Windows.Forms.Label
        Me.lblFinishStep2 = New System.Windows.Forms.Label
        Me.lblFinishStep3 = New System.Windows.Forms.Label
        Me.lblFinishStep4 = New System.Windows.Forms.Label
        Me.lblFinishStep5 = New System.Windows.Forms.Label
        Me.lblFinishStep6 = New System.Windows.Forms.Label
        Me.gbxPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblProcedureStep4
        '
        Me.lblProcedureStep4.AccessibleDescription = Nothing
        Me.lblProcedureStep4.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureStep4, "lblProcedureStep4")
        Me.lblProcedureStep4.Name = "lblProcedureStep4"
        '
        'lblProcedureExplanation4
        '
        Me.lblProcedureExplanation4.AccessibleDescription = Nothing
        Me.lblProcedureExplanation4.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureExplanation4, "lblProcedureExplanation4")
        Me.lblProcedureExplanation4.Name = "lblProcedureExplanation4"
        '
        'lblProcedureSeparator4
        '
        Me.lblProcedureSeparator4.AccessibleDescription = Nothing
        Me.lblProcedureSeparator4.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureSeparator4, "lblProcedureSeparator4")
        Me.lblProcedureSeparator4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProcedureSeparator4.Name = "lblProcedureSeparator4"
        '
        'lblProcedureExplanation5
        '
        Me.lblProcedureExplanation5.AccessibleDescription = Nothing
        Me.lblProcedureExplanation5.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureExplanation5, "lblProcedureExplanation5")
        Me.lblProcedureExplanation5.Name = "lblProcedureExplanation5"
        '
        'lblProcedureSeparator5
        '
        Me.lblProcedureSeparator5.AccessibleDescription = Nothing
        Me.lblProcedureSeparator5.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureSeparator5, "lblProcedureSeparator5")
        Me.lblProcedureSeparator5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProcedureSeparator5.Name = "lblProcedureSeparator5"
        '
        'gbxPanel
        '
        Me.gbxPanel.AccessibleDescription = Nothing
        Me.gbxPanel.AccessibleName = Nothing
        resources.ApplyResources(Me.gbxPanel, "gbxPanel")
        Me.gbxPanel.BackgroundImage = Nothing
        Me.gbxPanel.Controls.Add(Me.chkAssistFunc)
        Me.gbxPanel.Controls.Add(Me.lblErrCode)
        Me.gbxPanel.Controls.Add(Me.lblLine)
        Me.gbxPanel.Controls.Add(Me.btnClose)
        Me.gbxPanel.Controls.Add(Me.btnNext)
        Me.gbxPanel.Name = "gbxPanel"
        Me.gbxPanel.TabStop = False
        '
        'chkAssistFunc
        '
        Me.chkAssistFunc.AccessibleDescription = Nothing
        Me.chkAssistFunc.AccessibleName = Nothing
        resources.ApplyResources(Me.chkAssistFunc, "chkAssistFunc")
        Me.chkAssistFunc.BackColor = System.Drawing.SystemColors.Control
        Me.chkAssistFunc.BackgroundImage = Nothing
        Me.chkAssistFunc.Font = Nothing
        Me.chkAssistFunc.Name = "chkAssistFunc"
        Me.chkAssistFunc.UseVisualStyleBackColor = False
        '
        'lblErrCode
        '
        Me.lblErrCode.AccessibleDescription = Nothing
        Me.lblErrCode.AccessibleName = Nothing
        resources.ApplyResources(Me.lblErrCode, "lblErrCode")
        Me.lblErrCode.BackColor = System.Drawing.SystemColors.Control
        Me.lblErrCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblErrCode.Name = "lblErrCode"
        '
        'lblLine
        '
        Me.lblLine.AccessibleDescription = Nothing
        Me.lblLine.AccessibleName = Nothing
        resources.ApplyResources(Me.lblLine, "lblLine")
        Me.lblLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLine.Name = "lblLine"
        '
        'btnClose
        '
        Me.btnClose.AccessibleDescription = Nothing
        Me.btnClose.AccessibleName = Nothing
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.BackgroundImage = Nothing
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.AccessibleDescription = Nothing
        Me.btnNext.AccessibleName = Nothing
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.BackgroundImage = Nothing
        Me.btnNext.Name = "btnNext"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'lblProcedureStep5
        '
        Me.lblProcedureStep5.AccessibleDescription = Nothing
        Me.lblProcedureStep5.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureStep5, "lblProcedureStep5")
        Me.lblProcedureStep5.Name = "lblProcedureStep5"
        '
        'lblTitleSeparator
        '
        Me.lblTitleSeparator.AccessibleDescription = Nothing
        Me.lblTitleSeparator.AccessibleName = Nothing
        resources.ApplyResources(Me.lblTitleSeparator, "lblTitleSeparator")
        Me.lblTitleSeparator.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitleSeparator.Name = "lblTitleSeparator"
        '
        'lblProcedureStep6
        '
        Me.lblProcedureStep6.AccessibleDescription = Nothing
        Me.lblProcedureStep6.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureStep6, "lblProcedureStep6")
        Me.lblProcedureStep6.Name = "lblProcedureStep6"
        '
        'lblProcedureExplanation6
        '
        Me.lblProcedureExplanation6.AccessibleDescription = Nothing
        Me.lblProcedureExplanation6.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureExplanation6, "lblProcedureExplanation6")
        Me.lblProcedureExplanation6.Name = "lblProcedureExplanation6"
        '
        'lblProcedureSeparator6
        '
        Me.lblProcedureSeparator6.AccessibleDescription = Nothing
        Me.lblProcedureSeparator6.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureSeparator6, "lblProcedureSeparator6")
        Me.lblProcedureSeparator6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProcedureSeparator6.Name = "lblProcedureSeparator6"
        '
        'lnkFirstStep
        '
        Me.lnkFirstStep.AccessibleDescription = Nothing
        Me.lnkFirstStep.AccessibleName = Nothing
        resources.ApplyResources(Me.lnkFirstStep, "lnkFirstStep")
        Me.lnkFirstStep.Name = "lnkFirstStep"
        Me.lnkFirstStep.TabStop = True
        '
        'lblProcedureSeparator1
        '
        Me.lblProcedureSeparator1.AccessibleDescription = Nothing
        Me.lblProcedureSeparator1.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureSeparator1, "lblProcedureSeparator1")
        Me.lblProcedureSeparator1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProcedureSeparator1.Name = "lblProcedureSeparator1"
        '
        'lblProcedureStep2
        '
        Me.lblProcedureStep2.AccessibleDescription = Nothing
        Me.lblProcedureStep2.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureStep2, "lblProcedureStep2")
        Me.lblProcedureStep2.Name = "lblProcedureStep2"
        '
        'lblProcedureStep1
        '
        Me.lblProcedureStep1.AccessibleDescription = Nothing
        Me.lblProcedureStep1.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureStep1, "lblProcedureStep1")
        Me.lblProcedureStep1.Name = "lblProcedureStep1"
        '
        'lblTitleWizard
        '
        Me.lblTitleWizard.AccessibleDescription = Nothing
        Me.lblTitleWizard.AccessibleName = Nothing
        resources.ApplyResources(Me.lblTitleWizard, "lblTitleWizard")
        Me.lblTitleWizard.Name = "lblTitleWizard"
        '
        'btnSetting
        '
        Me.btnSetting.AccessibleDescription = Nothing
        Me.btnSetting.AccessibleName = Nothing
        resources.ApplyResources(Me.btnSetting, "btnSetting")
        Me.btnSetting.BackgroundImage = Nothing
        Me.btnSetting.Name = "btnSetting"
        Me.btnSetting.UseVisualStyleBackColor = True
        '
        'lblProcedureExplanation1
        '
        Me.lblProcedureExplanation1.AccessibleDescription = Nothing
        Me.lblProcedureExplanation1.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureExplanation1, "lblProcedureExplanation1")
        Me.lblProcedureExplanation1.Name = "lblProcedureExplanation1"
        '
        'lblProcedureExplanation2
        '
        Me.lblProcedureExplanation2.AccessibleDescription = Nothing
        Me.lblProcedureExplanation2.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureExplanation2, "lblProcedureExplanation2")
        Me.lblProcedureExplanation2.Name = "lblProcedureExplanation2"
        '
        'lblProcedureSeparator2
        '
        Me.lblProcedureSeparator2.AccessibleDescription = Nothing
        Me.lblProcedureSeparator2.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureSeparator2, "lblProcedureSeparator2")
        Me.lblProcedureSeparator2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProcedureSeparator2.Name = "lblProcedureSeparator2"
        '
        'lblProcedureStep3
        '
        Me.lblProcedureStep3.AccessibleDescription = Nothing
        Me.lblProcedureStep3.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureStep3, "lblProcedureStep3")
        Me.lblProcedureStep3.Name = "lblProcedureStep3"
        '
        'lblProcedureExplanation3
        '
        Me.lblProcedureExplanation3.AccessibleDescription = Nothing
        Me.lblProcedureExplanation3.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureExplanation3, "lblProcedureExplanation3")
        Me.lblProcedureExplanation3.Name = "lblProcedureExplanation3"
        '
        'lblProcedureSeparator3
        '
        Me.lblProcedureSeparator3.AccessibleDescription = Nothing
        Me.lblProcedureSeparator3.AccessibleName = Nothing
        resources.ApplyResources(Me.lblProcedureSeparator3, "lblProcedureSeparator3")
        Me.lblProcedureSeparator3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProcedureSeparator3.Name = "lblProcedureSeparator3"
        '
        'lblTitleStepNo
        '
        Me.lblTitleStepNo.AccessibleDescription = Nothing
        Me.lblTitleStepNo.AccessibleName = Nothing
        resources.ApplyResources(Me.lblTitleStepNo, "lblTitleStepNo")
        Me.lblTitleStepNo.Name = "lblTitleStepNo"
        '
        'lblTitleStep
        '
        Me.lblTitleStep.AccessibleDescription = Nothing
        Me.lblTitleStep.AccessibleName = Nothing
        resources.ApplyResources(Me.lblTitleStep, "lblTitleStep")
        Me.lblTitleStep.Name = "lblTitleStep"
        '
        'lblFinishStep1
        '
        Me.lblFinishStep1.AccessibleDescription = Nothing
        Me.lblFinishStep1.AccessibleName = Nothing
        resources.ApplyResources(Me.lblFinishStep1, "lblFinishStep1")
        Me.lblFinishStep1.Name = "lblFinishStep1"
        '
        'lblFinishStep2
        '
        Me.lblFinishStep2.AccessibleDescription = Nothing
        Me.lblFinishStep2.AccessibleName = Nothing
        resources.ApplyResources(Me.lblFinishStep2, "lblFinishStep2")
        Me.lblFinishStep2.Name = "lblFinishStep2"
        '
        'lblFinishStep3
        '
        Me.lblFinishStep3.AccessibleDescription = Nothing
        Me.lblFinishStep3.AccessibleName = Nothing
        resources.ApplyResources(Me.lblFinishStep3, "lblFinishStep3")
        Me.lblFinishStep3.Name = "lblFinishStep3"
        '
        'lblFinishStep4
        '
        Me.lblFinishStep4.AccessibleDescription = Nothing
        Me.lblFinishStep4.AccessibleName = Nothing
        resources.ApplyResources(Me.lblFinishStep4, "lblFinishStep4")
        Me.lblFinishStep4.Name = "lblFinishStep4"
        '
        'lblFinishStep5
        '
        Me.lblFinishStep5.AccessibleDescription = Nothing
        Me.lblFinishStep5.AccessibleName = Nothing
        resources.ApplyResources(Me.lblFinishStep5, "lblFinishStep5")
        Me.lblFinishStep5.Name = "lblFinishStep5"
        '
        'lblFinishStep6
        '
        Me.lblFinishStep6.AccessibleDescription = Nothing
        Me.lblFinishStep6.AccessibleName = Nothing
        resources.ApplyResources(Me.lblFinishStep6, "lblFinishStep6")
        Me.lblFinishStep6.Name = "lblFinishStep6"
        '
        'WizardForm
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.lblFinishStep6)
        Me.Controls.Add(Me.lblFinishStep5)
        Me.Controls.Add(Me.lblFinishStep4)
        Me.Controls.Add(Me.lblFinishStep3)
        Me.Controls.Add(Me.lblFinishStep2)
        Me.Controls.Add(Me.lblFinishStep1)
        Me.Controls.Add(Me.lblProcedureStep1)
        Me.Controls.Add(Me.lblProcedureSeparator1)
        Me.Controls.Add(Me.lblProcedureExplanation1)
        Me.Controls.Add(Me.lblProcedureSeparator2)
        Me.Controls.Add(Me.lblProcedureSeparator5)
        Me.Controls.Add(Me.lblProcedureExplanation5)
        Me.Controls.Add(Me.lblProcedureStep5)
        Me.Controls.Add(Me.gbxPanel)
        Me.Controls.Add(Me.lblProcedureSeparator3)
        Me.Controls.Add(Me.lblTitleSeparator)
        Me.Controls.Add(Me.lblProcedureSeparator4)
        Me.Controls.Add(Me.lblTitleWizard)
        Me.Controls.Add(Me.btnSetting)
        Me.Controls.Add(Me.lblProcedureStep2)
        Me.Controls.Add(Me.lblTitleStepNo)
        Me.Controls.Add(Me.lblProcedureExplanation2)
        Me.Controls.Add(Me.lblTitleStep)
        Me.Controls.Add(Me.lblProcedureExplanation6)
        Me.Controls.Add(Me.lblProcedureStep6)
        Me.Controls.Add(Me.lblProcedureStep3)
        Me.Controls.Add(Me.lblProcedureExplanation3)
        Me.Controls.Add(Me.lblProcedureSeparator6)
        Me.Controls.Add(Me.lblProcedureExplanation4)
        Me.Controls.Add(Me.lblProcedureStep4)
        Me.Controls.Add(Me.lnkFirstStep)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WizardForm"
        Me.gbxPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblProcedureStep4 As System.Windows.Forms.Label
    Friend WithEvents lblProcedureExplanation4 As System.Windows.Forms.Label
    Friend WithEvents lblProcedureSeparator4 As System.Windows.Forms.Label
    Friend WithEvents lblProcedureExplanation5 As System.Windows.Forms.Label
    Friend WithEvents lblProcedureSeparator5 As System.Windows.Forms.Label
    Friend WithEvents gbxPanel As System.Windows.Forms.GroupBox
    Friend WithEvents lblErrCode As System.Windows.Forms.Label
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents lblProcedureStep5 As System.Windows.Forms.Label
    Friend WithEvents lblTitleSeparator As System.Windows.Forms.Label
    Friend WithEvents lblProcedureStep6 As System.Windows.Forms.Label
    Friend WithEvents lblProcedureExplanation6 As System.Windows.Forms.Label
    Friend WithEvents lblProcedureSeparator6 As System.Windows.Forms.Label
    Friend WithEvents lnkFirstStep As System.Windows.Forms.LinkLabel
    Friend WithEvents lblProcedureSeparator1 As System.Windows.Forms.Label
    Friend WithEvents lblProcedureStep2 As System.Windows.Forms.Label
    Friend WithEvents lblProcedureStep1 As System.Windows.Forms.Label
    Friend WithEvents lblTitleWizard As System.Windows.Forms.Label
    Friend WithEvents btnSetting As System.Windows.Forms.Button
    Friend WithEvents lblProcedureExplanation1 As System.Windows.Forms.Label
    Friend WithEvents lblProcedureExplanation2 As System.Windows.Forms.Label
    Friend WithEvents lblProcedureSeparator2 As System.Windows.Forms.Label
    Friend WithEvents lblProcedureStep3 As System.Windows.Forms.Label
    Friend WithEvents lblProcedureExplanation3 As System.Windows.Forms.Label
    Friend WithEvents lblProcedureSeparator3 As System.Windows.Forms.Label
    Friend WithEvents lblTitleStepNo As System.Windows.Forms.Label
    Friend WithEvents lblTitleStep As System.Windows.Forms.Label
    Friend WithEvents lblFinishStep1 As System.Windows.Forms.Label
    Friend WithEvents lblFinishStep2 As System.Windows.Forms.Label
    Friend WithEvents lblFinishStep3 As System.Windows.Forms.Label
    Friend WithEvents lblFinishStep4 As System.Windows.Forms.Label
    Friend WithEvents lblFinishStep5 As System.Windows.Forms.Label
    Friend WithEvents lblFinishStep6 As System.Windows.Forms.Label
    Friend WithEvents chkAssistFunc As System.Windows.Forms.CheckBox

End Class
