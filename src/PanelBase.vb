''' <summary>
''' Base panel for one wizard step: it reaches its host WizardForm through two levels of Parent,
''' passes button-enable flags through to that form, and reacts to step events from the form.
''' PanelChange sets the wait cursor while a step runs and, on a failed step result, shows an error
''' box built by GetErrorMsgString. Derived panels call PaneInit once to apply the resource fonts,
''' clear every label and set up the picture. They then call LayoutSingleText and ShowStepMessage to
''' fill in the single-text layout.
''' </summary>
Public Class PanelBase

  Public Const DEF_STEPLINE_HEIGHT = 17

  Private m_Resources As ResourceAccess = Nothing

  Protected ReadOnly Property ResAccess() As ResourceAccess
    Get
      ResAccess = m_Resources
    End Get
  End Property

    ''' <summary>
    ''' The panel must sit inside a container whose Parent is the WizardForm, with Parent returned
    ''' as that form. If either Parent is Nothing, reading this property throws a
    ''' NullReferenceException.
    ''' </summary>
    Protected ReadOnly Property WizardFrm() As WizardForm
        Get
            Return Me.Parent.Parent
        End Get
    End Property

    ''' <summary>
    ''' This and the next three properties keep no state of their own: each get and set goes
    ''' straight to the host form.
    ''' </summary>
    Protected Property WzdFrmAllowFirstStep() As Boolean
        Get
            WzdFrmAllowFirstStep = WizardFrm.AllowFirstStep
        End Get
        Set(ByVal value As Boolean)
            WizardFrm.AllowFirstStep = value
        End Set
    End Property

    Protected Property WzdFrmAllowNext() As Boolean
        Get
            WzdFrmAllowNext = WizardFrm.AllowNext
        End Get
        Set(ByVal value As Boolean)
            WizardFrm.AllowNext = value
        End Set
    End Property

    Protected Property WzdFrmAllowSetting() As Boolean
        Get
            WzdFrmAllowSetting = WizardFrm.AllowSetting
        End Get
        Set(ByVal value As Boolean)
            WizardFrm.AllowSetting = value
        End Set
    End Property

    Protected Property WzdFrmAllowClose() As Boolean
        Get
            WzdFrmAllowClose = WizardFrm.AllowClose
        End Get
        Set(ByVal value As Boolean)
            WizardFrm.AllowClose = value
        End Set
    End Property

    Public Sub New()
    ' The resource reader is created before InitializeComponent, so it already exists when any
    ' later code calls ResAccess.
    m_Resources = New ResourceAccess("VirtualRemoteToolAssist")

    InitializeComponent()

  End Sub


  ''' <summary>
  ''' The Console lines only trace the incoming state and have no effect on the UI.
  ''' </summary>
  Public Overridable Sub PanelChange(ByVal ViewMode As WizardForm.ChangePanelType, _
                                     ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)

    System.Console.WriteLine("ViewMode = " + ViewMode.ToString())
    System.Console.WriteLine("CurrentStep = " + WzdCtl.CurrentStep.ToString())
    System.Console.WriteLine("CommResult = " + WzdCtl.CommResult.ToString())
    System.Console.WriteLine("ErrCode = " + WzdCtl.ErrCode.ToString())
    System.Console.WriteLine("ErrCodeDetail = " + WzdCtl.ErrCodeDetail.ToString())

    If (ViewMode = WizardForm.ChangePanelType.StepStart) Then
      ' Step Start
      Me.Cursor = Cursors.WaitCursor
      ' The cursor is set on the host form as well as the panel so that it shows over the whole
      ' wizard.
      WizardFrm.Cursor = Cursors.WaitCursor
    Else
      Me.Cursor = Cursors.Default
      WizardFrm.Cursor = Cursors.Default
    End If
    ' DoEvents lets the new cursor paint before the caller goes on with step work on this thread.
    Application.DoEvents()

    If (ViewMode = WizardForm.ChangePanelType.StepResult) Then                                        ' Step Result
      If (WzdCtl.CommResult < 0) Then                                                                 ' Result Error
        ' A box appears only for negative results above the ErrPjSepa value. Results at or below
        ' it get no message from this method.
        If (WzdCtl.CommResult > WizardControlInfo.WizardCondition.ErrPjSepa) Then                     ' Not FW Error

          Dim ErrMsgCaption As String = ResAccess.GetString("CommonAppName")
          Dim ErrMsgString As String = GetErrorMsgString(WzdCtl.ErrCode, WzdCtl.ErrCodeDetail)

          MessageBox.Show(ErrMsgString, ErrMsgCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
      End If
    End If

  End Sub

  Public Overridable Sub ButtonNextClick(ByRef Cancel As Boolean, ByVal WzdCtl As WizardControlInfo, ByVal WzdOpt As OptionData)

    System.Console.WriteLine("Next Click!")

  End Sub

  ''' <summary>
  ''' Builds a three-part message: the common header, a blank line, the formatted code, then the
  ''' formatted detail.
  ''' </summary>
  Public Function GetErrorMsgString(ByVal ErrCode As Integer, ByVal ErrCodeDetail As Long) As String

    Dim ErrMsg As String
    Dim ErrMsgCode As String
    Dim ErrMsgDetail As String
    Dim ErrMsgString As String


    ' Positive values are shown in hex and zero or negative ones in decimal. For example, 255
    ' gives "0xFF", 0 gives "0" and -3 gives "-3".
    If (ErrCode > 0) Then
      ErrMsg = String.Format("0x{0:X}", ErrCode)
    Else
      ErrMsg = String.Format("{0}", ErrCode)
    End If

    ' The CommonErrCode resource is used as a format string, with {0} taking the value text built
    ' above.
    ErrMsgCode = String.Format(ResAccess.GetString("CommonErrCode"), ErrMsg)

    If (ErrCodeDetail > 0) Then
      ErrMsg = String.Format("0x{0:X}", ErrCodeDetail)
    Else
      ErrMsg = String.Format("{0}", ErrCodeDetail)
    End If

    ErrMsgDetail = String.Format(ResAccess.GetString("CommonErrCodeDetails"), ErrMsg)

    ErrMsgString = ResAccess.GetString("CommonCommErr") & vbCrLf & vbCrLf & _
                   ErrMsgCode & vbCrLf & _
                   ErrMsgDetail

    GetErrorMsgString = ErrMsgString

  End Function

  Public Sub PaneInit(ByRef frm As System.Windows.Forms.Control)
    ' The font sizes are resource text turned into numbers by Single.Parse, which reads them with
    ' the current culture.
    Dim fntCommon As Font = New Font(ResAccess.GetString("CommonFontName"), Single.Parse(ResAccess.GetString("CommonFontSize")), FontStyle.Regular)
    Dim fntCommonBold As Font = New Font(ResAccess.GetString("CommonFontName"), Single.Parse(ResAccess.GetString("CommonFontSize")), FontStyle.Bold)
    Dim fntInfoBig As Font = New Font(ResAccess.GetString("CommonFontName"), Single.Parse(ResAccess.GetString("CommonFontSizeBig")), FontStyle.Bold)


    CommonLib.FormFontInit(frm, fntCommon)

    ' The title gets the big bold font and the checklist labels get the bold font, applied after
    ' the common font set on the whole control tree.
    lblInfo.Font = fntInfoBig
    lblInfoCaseBItem1.Font = fntCommonBold
    lblInfoCaseBItem1Detail.Font = fntCommonBold
    lblInfoCaseBItem2.Font = fntCommonBold
    lblInfoCaseBItem2Detail.Font = fntCommonBold
    lblInfoCaseBItem3.Font = fntCommonBold
    lblInfoCaseBItem3Detail.Font = fntCommonBold

    Me.Top = 10

    ' Every text starts empty, so a derived panel shows only what it sets itself.
    lblInfo.Text = ""
    lblInfoCaseADetail.Text = ""
    lblInfoCaseBDetail.Text = ""
    lblInfoCaseBItem1.Text = ""
    lblInfoCaseBItem1Detail.Text = ""
    lblInfoCaseBItem2.Text = ""
    lblInfoCaseBItem2Detail.Text = ""
    lblInfoCaseBItem3.Text = ""
    lblInfoCaseBItem3Detail.Text = ""
    lblInfoNextCtl.Text = ""


    ' The Tag of frm is used as the picture location. If reading or converting it throws, the
    ' picture is left with no location.
    Try
      If (frm.Tag IsNot Nothing) Then
        picProcedureImage.ImageLocation = frm.Tag
      Else
        picProcedureImage.ImageLocation = Nothing
      End If
    Catch ex As Exception
      ' URL.Tag read error
      System.Console.WriteLine(ex.Message)
      picProcedureImage.ImageLocation = Nothing
    Finally
      ' WaitOnLoad makes the image load synchronously. The picture stays hidden until
      ' ShowStepMessage is called with ShowImage True.
      picProcedureImage.WaitOnLoad = True
      picProcedureImage.Visible = False
    End Try

  End Sub

    ''' <summary>
    ''' Single-text layout, as Panel1 has it: the detail text takes the checklist's slot and the
    ''' picture fills the space down to the next-step hint. Runs after PaneInit.
    ''' </summary>
    Protected Sub LayoutSingleText()
        lblInfoCaseADetail.Left = lblInfoCaseBDetail.Left
        lblInfoCaseADetail.Top = lblInfoCaseBDetail.Top
        ' The detail label takes a fixed height of 51 and the picture starts just below it. For
        ' example, if lblInfoCaseBDetail.Top is 60, the picture starts at 111. If
        ' lblInfoNextCtl.Top is 300, the picture's height becomes 189.
        lblInfoCaseADetail.Height = 51
        picProcedureImage.Top = lblInfoCaseADetail.Top + lblInfoCaseADetail.Height
        picProcedureImage.Height = lblInfoNextCtl.Top - picProcedureImage.Top
    End Sub

    ''' <summary>
    ''' Shows the title, one detail text and the next-step hint with the checklist hidden. The
    ''' picture shows only when ShowImage is True.
    ''' </summary>
    Protected Sub ShowStepMessage(ByVal Info As String, ByVal Detail As String, ByVal NextCtl As String, ByVal ShowImage As Boolean)
        lblInfo.Text = Info
        lblInfoCaseADetail.Text = Detail
        lblInfoNextCtl.Text = NextCtl

        lblInfoCaseADetail.Visible = True
        ' All checklist labels are hidden so that only the single detail text remains.
        lblInfoCaseBDetail.Visible = False
        lblInfoCaseBItem1.Visible = False
        lblInfoCaseBItem1Detail.Visible = False
        lblInfoCaseBItem2.Visible = False
        lblInfoCaseBItem2Detail.Visible = False
        lblInfoCaseBItem3.Visible = False
        lblInfoCaseBItem3Detail.Visible = False
        picProcedureImage.Visible = ShowImage
    End Sub

    ''' <summary>
    ''' Sets the four wizard buttons at once.
    ''' </summary>
    Protected Sub SetWizardButtons(ByVal AllowFirstStep As Boolean, ByVal AllowNext As Boolean, ByVal AllowSetting As Boolean, ByVal AllowClose As Boolean)
        WzdFrmAllowFirstStep = AllowFirstStep
        WzdFrmAllowNext = AllowNext
        WzdFrmAllowSetting = AllowSetting
        WzdFrmAllowClose = AllowClose
    End Sub
End Class
