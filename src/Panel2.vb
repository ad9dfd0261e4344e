''' <summary>
''' Guides the user through restoring the connection after a check. Load fixes label positions and
''' heights, then lays out the normal checklist. When the step starts, PanelChange shows only the
''' project-status heading and turns all four wizard flags off. On any other change it picks one of
''' three screens from WzdCtl.CommResult and turns the flags back on. ChangeLayout stacks the bullet
''' rows from top to bottom using the heights set in Load, so those heights must be in place before
''' it runs. ButtonNextClick hides everything except the connection heading.
''' </summary>
Public Class Panel2
    Inherits VirtualRemoteToolAssist.PanelBase

    Private Sub Panel2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call MyBase.PaneInit(Me)
        ' The three detailed labels start empty; only the trigger branch of PanelChange gives them
        ' text.
        Me.lblVRTSupportACSwitchOnDetailed.Text = ""
        Me.lblVRTSupportInpTermDetailed.Text = ""
        Me.lblVRTSupportPJDetailed.Text = ""

        '文字表示要素の表示位置を調整する
        lblInfoCaseADetail.Left = lblInfoCaseBDetail.Left
        lblInfoCaseADetail.Top = lblInfoCaseBDetail.Top
        ' Each detailed label shares the left edge of the detail text above it, so it reads as a
        ' continuation of that bullet rather than as a new one.
        lblVRTSupportACSwitchOnDetailed.Left = lblInfoCaseBItem1Detail.Left
        lblVRTSupportInpTermDetailed.Left = lblInfoCaseBItem2Detail.Left
        lblVRTSupportPJDetailed.Left = lblInfoCaseBItem3Detail.Left

        '文字表示要素の高さを調整する
        lblInfoCaseADetail.Height = 68
        ' Each bullet mark and its detail text share one height because ChangeLayout computes the
        ' next row's Top from the detail label alone; a different mark height would not move the
        ' next row.
        lblInfoCaseBItem1.Height = DEF_STEPLINE_HEIGHT
        lblInfoCaseBItem1Detail.Height = DEF_STEPLINE_HEIGHT
        lblInfoCaseBItem2.Height = DEF_STEPLINE_HEIGHT
        lblInfoCaseBItem2Detail.Height = DEF_STEPLINE_HEIGHT
        lblInfoCaseBItem3.Height = DEF_STEPLINE_HEIGHT
        lblInfoCaseBItem3Detail.Height = DEF_STEPLINE_HEIGHT
        ' These fixed heights set the gaps in the trigger layout. With H for DEF_STEPLINE_HEIGHT
        ' and B for the bottom of lblInfoCaseBDetail, the three bullet rows land at B, B+H+34 and
        ' B+2H+85, and the picture starts at B+3H+119.
        lblVRTSupportACSwitchOnDetailed.Height = 34
        lblVRTSupportInpTermDetailed.Height = 51
        lblVRTSupportPJDetailed.Height = 34

        ' Laying out the normal checklist here gives every row a position before PanelChange first
        ' runs.
        Call ChangeLayout(1)

    End Sub


    Public Overrides Sub PanelChange(ByVal ViewMode As WizardForm.ChangePanelType, ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)
        MyBase.PanelChange(ViewMode, WzdCtl, WzdOpt)

        ' At StepStart everything but the heading is hidden and every wizard flag is false until a
        ' later call takes the other branch and sets them true again.
        If ViewMode = WizardForm.ChangePanelType.StepStart Then
            'ステップの初期お知らせ表示
            lblInfo.Text = ResAccess.GetString("StepMsgConfirmPJStatus")
            lblInfoNextCtl.Text = ""

            '案内文要素の表示有無の設定
            lblInfoCaseADetail.Visible = False
            lblInfoCaseBDetail.Visible = False
            lblInfoCaseBItem1.Visible = False
            lblInfoCaseBItem1Detail.Visible = False
            lblInfoCaseBItem2.Visible = False
            lblInfoCaseBItem2Detail.Visible = False
            lblInfoCaseBItem3.Visible = False
            lblInfoCaseBItem3Detail.Visible = False
            picProcedureImage.Visible = False
            lblVRTSupportACSwitchOnDetailed.Visible = False
            lblVRTSupportInpTermDetailed.Visible = False
            lblVRTSupportPJDetailed.Visible = False

            'ウィザードを制御するフラグの設定
            WzdFrmAllowFirstStep = False
            WzdFrmAllowNext = False
            WzdFrmAllowSetting = False
            WzdFrmAllowClose = False

        Else
            'ケース共通の案内文要素設定
            lblInfo.Text = ResAccess.GetString("StepMsgNotConnection2")
            lblInfoNextCtl.Text = ResAccess.GetString("StepMsgClickNext")

            ' ErrNotSupportPJ uses the trigger layout with the detailed labels, ErrDriver shows a
            ' single message, and any other value uses the normal checklist.
            If (WzdCtl.CommResult = WizardControlInfo.WizardCondition.ErrNotSupportPJ) Then
                'トリガー手順で復旧対象の場合
                Call ChangeLayout(0)

                '案内文要素の表示有無の設定
                lblInfoCaseADetail.Visible = False
                lblInfoCaseBDetail.Visible = True
                lblInfoCaseBItem1.Visible = True
                lblInfoCaseBItem1Detail.Visible = True
                lblInfoCaseBItem2.Visible = True
                lblInfoCaseBItem2Detail.Visible = True
                lblInfoCaseBItem3.Visible = True
                lblInfoCaseBItem3Detail.Visible = True
                lblVRTSupportACSwitchOnDetailed.Visible = True
                lblVRTSupportInpTermDetailed.Visible = True
                lblVRTSupportPJDetailed.Visible = True

                '各要素にテキストセット
                lblInfoCaseBDetail.Text = ResAccess.GetString("StepMsgConfirm")
                lblInfoCaseBItem1.Text = ResAccess.GetString("StepMsgItemMark")
                lblInfoCaseBItem2.Text = ResAccess.GetString("StepMsgItemMark")
                lblInfoCaseBItem3.Text = ResAccess.GetString("StepMsgItemMark")
                lblInfoCaseBItem1Detail.Text = ResAccess.GetString("StepMsgVRTSupportACSwitchOn")
                lblInfoCaseBItem2Detail.Text = ResAccess.GetString("StepMsgVRTSupportInpTerm")
                lblInfoCaseBItem3Detail.Text = ResAccess.GetString("StepMsgVRTSupportPJ")
                lblVRTSupportACSwitchOnDetailed.Text = ResAccess.GetString("StepMsgVRTSupportACSwitchOnDetailed")
                lblVRTSupportInpTermDetailed.Text = ResAccess.GetString("StepMsgVRTSupportInpTermDetailed")
                lblVRTSupportPJDetailed.Text = ResAccess.GetString("StepMsgVRTSupportPJDetailed")

                '画像ファイルの削除
                picProcedureImage.Visible = False

            ElseIf (WzdCtl.CommResult = WizardControlInfo.WizardCondition.ErrDriver) Then
                '排他エラーになった場合
                '案内文要素の表示有無の設定
                lblInfoCaseADetail.Visible = True
                lblInfoCaseBDetail.Visible = False
                lblInfoCaseBItem1.Visible = False
                lblInfoCaseBItem1Detail.Visible = False
                lblInfoCaseBItem2.Visible = False
                lblInfoCaseBItem2Detail.Visible = False
                lblInfoCaseBItem3.Visible = False
                lblInfoCaseBItem3Detail.Visible = False
                lblVRTSupportACSwitchOnDetailed.Visible = False
                lblVRTSupportInpTermDetailed.Visible = False
                lblVRTSupportPJDetailed.Visible = False

                lblInfoCaseADetail.Text = ResAccess.GetString("StepMsgSharingViolation")

                '画像ファイルの削除
                picProcedureImage.Visible = False

            Else
                '通常手順で復旧対象の場合
                Call ChangeLayout(1)

                '案内文要素の表示有無の設定
                lblInfoCaseADetail.Visible = False
                lblInfoCaseBDetail.Visible = True
                lblInfoCaseBItem1.Visible = True
                lblInfoCaseBItem1Detail.Visible = True
                lblInfoCaseBItem2.Visible = True
                lblInfoCaseBItem2Detail.Visible = True
                lblInfoCaseBItem3.Visible = True
                lblInfoCaseBItem3Detail.Visible = True
                lblVRTSupportACSwitchOnDetailed.Visible = False
                lblVRTSupportInpTermDetailed.Visible = False
                lblVRTSupportPJDetailed.Visible = False

                '各要素にテキストセット
                lblInfoCaseBDetail.Text = ResAccess.GetString("StepMsgConfirm")
                lblInfoCaseBItem1.Text = ResAccess.GetString("StepMsgItemMark")
                lblInfoCaseBItem1Detail.Text = ResAccess.GetString("StepMsgConnectACCable")
                lblInfoCaseBItem2.Text = ResAccess.GetString("StepMsgItemMark")
                lblInfoCaseBItem2Detail.Text = ResAccess.GetString("StepMsgConnectComputerCable")
                lblInfoCaseBItem3.Text = ResAccess.GetString("StepMsgItemMark")
                lblInfoCaseBItem3Detail.Text = ResAccess.GetString("StepMsgACSwitchOn")

                '画像ファイル読み込み
                picProcedureImage.Visible = True
            End If

            'ウィザードを制御するフラグの設定
            WzdFrmAllowFirstStep = True
            WzdFrmAllowNext = True
            WzdFrmAllowSetting = True
            WzdFrmAllowClose = True
        End If
    End Sub

    ''' <summary>
    ''' Cancel is never set here. The panel is emptied except for the connection heading, and
    ''' lblInfoNextCtl has its text cleared instead of being hidden.
    ''' </summary>
    Public Overrides Sub ButtonNextClick(ByRef Cancel As Boolean, ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)
        '案内文を設定する
        lblInfo.Text = ResAccess.GetString("StepMsgConnection")

        '案内文要素の表示有無の設定
        lblInfoCaseADetail.Visible = False
        lblInfoCaseBDetail.Visible = False
        lblInfoCaseBItem1.Visible = False
        lblInfoCaseBItem1Detail.Visible = False
        lblInfoCaseBItem2.Visible = False
        lblInfoCaseBItem2Detail.Visible = False
        lblInfoCaseBItem3.Visible = False
        lblInfoCaseBItem3Detail.Visible = False
        lblInfoNextCtl.Text = ""
        lblVRTSupportACSwitchOnDetailed.Visible = False
        lblVRTSupportInpTermDetailed.Visible = False
        lblVRTSupportPJDetailed.Visible = False
        picProcedureImage.Visible = False

    End Sub

    Private Sub ChangeLayout(ByVal mode As Integer)

        ' Suspending layout while many Top values change keeps the control from re-laying out
        ' after each one. ResumeLayout(False) then resumes without forcing an immediate layout
        ' pass.
        Me.SuspendLayout()

        If mode = 0 Then

            'トリガー手順用のレイアウト
            lblInfoCaseBItem1.Top = (lblInfoCaseBDetail.Top + lblInfoCaseBDetail.Height)
            ' Each detail label shares its bullet mark's Top, and the detailed label below it
            ' starts where that detail ends.
            lblInfoCaseBItem1Detail.Top = lblInfoCaseBItem1.Top
            lblVRTSupportACSwitchOnDetailed.Top = (lblInfoCaseBItem1Detail.Top + lblInfoCaseBItem1Detail.Height)
            lblInfoCaseBItem2.Top = (lblVRTSupportACSwitchOnDetailed.Top + lblVRTSupportACSwitchOnDetailed.Height)
            lblInfoCaseBItem2Detail.Top = lblInfoCaseBItem2.Top
            lblVRTSupportInpTermDetailed.Top = (lblInfoCaseBItem2Detail.Top + lblInfoCaseBItem2Detail.Height)
            lblInfoCaseBItem3.Top = (lblVRTSupportInpTermDetailed.Top + lblVRTSupportInpTermDetailed.Height)
            lblInfoCaseBItem3Detail.Top = lblInfoCaseBItem3.Top
            lblVRTSupportPJDetailed.Top = (lblInfoCaseBItem3Detail.Top + lblInfoCaseBItem3Detail.Height)
            picProcedureImage.Top = (lblVRTSupportPJDetailed.Top + lblVRTSupportPJDetailed.Height)
            ' The picture takes whatever height is left between the end of the stack and
            ' lblInfoNextCtl, so taller rows above leave less room for it.
            picProcedureImage.Height = lblInfoNextCtl.Top - picProcedureImage.Top

        Else
            '通常手順用のレイアウト

            lblInfoCaseBItem2.Top = (lblInfoCaseBItem1Detail.Top + lblInfoCaseBItem1Detail.Height)
            lblInfoCaseBItem2Detail.Top = lblInfoCaseBItem2.Top
            lblInfoCaseBItem3.Top = (lblInfoCaseBItem2Detail.Top + lblInfoCaseBItem2Detail.Height)
            lblInfoCaseBItem3Detail.Top = lblInfoCaseBItem3.Top
            picProcedureImage.Top = (lblInfoCaseBItem3Detail.Top + lblInfoCaseBItem3Detail.Height)
            picProcedureImage.Height = lblInfoNextCtl.Top - picProcedureImage.Top

        End If
        Me.ResumeLayout(False)
    End Sub

End Class
