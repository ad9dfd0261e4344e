''' <summary>
''' Shows the opening step of the wizard. On load it moves the case A detail label into the slot
''' held by the case B detail label, and sizes the procedure picture to fill the space between that
''' label and the next-control prompt. PanelChange fills in the welcome and setup-start texts, shows
''' the picture and turns on all four wizard flags. ButtonNextClick replaces the heading with the
''' project-status message and hides every other guidance element, so only that heading remains.
''' </summary>
Public Class Panel1
    Inherits VirtualRemoteToolAssist.PanelBase

    Private Sub Panel1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call MyBase.PaneInit(Me)

        '説明文の配置を調整する
        lblInfoCaseADetail.Left = lblInfoCaseBDetail.Left
        lblInfoCaseADetail.Top = lblInfoCaseBDetail.Top
        lblInfoCaseADetail.Height = 51

        '画像の表示位置を調整する
        picProcedureImage.Top = lblInfoCaseADetail.Top + lblInfoCaseADetail.Height
        picProcedureImage.Height = lblInfoNextCtl.Top - picProcedureImage.Top
    End Sub

    Public Overrides Sub PanelChange(ByVal ViewMode As WizardForm.ChangePanelType, ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)
        ' The base call runs first, so the visibility, text and flag values set below are the ones
        ' left in force.
        MyBase.PanelChange(ViewMode, WzdCtl, WzdOpt)

        '案内文要素の表示有無の設定
        lblInfoCaseADetail.Visible = True
        lblInfoCaseBDetail.Visible = False
        lblInfoCaseBItem1.Visible = False
        lblInfoCaseBItem1Detail.Visible = False
        lblInfoCaseBItem2.Visible = False
        lblInfoCaseBItem2Detail.Visible = False
        lblInfoCaseBItem3.Visible = False
        lblInfoCaseBItem3Detail.Visible = False

        '各要素にテキストセット
        lblInfo.Text = ResAccess.GetString("StepMsgWelcome")
        lblInfoCaseADetail.Text = ResAccess.GetString("StepMsgSetupStart")
        lblInfoNextCtl.Text = ResAccess.GetString("StepMsgClickNext")

        '画像ファイル読み込み
        picProcedureImage.Visible = True

        'ウィザードを制御するフラグの設定
        WzdFrmAllowFirstStep = True
        WzdFrmAllowNext = True
        WzdFrmAllowSetting = True
        WzdFrmAllowClose = True
    End Sub

    Public Overrides Sub ButtonNextClick(ByRef Cancel As Boolean, ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)

        '案内文を設定する
        lblInfo.Text = ResAccess.GetString("StepMsgConfirmPJStatus")
        ' The texts are cleared as well as hidden, so a later panel that makes these labels
        ' visible starts from empty text.
        lblInfoCaseADetail.Text = ""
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

    End Sub

End Class
