''' <summary>
''' Lets the user pick the key that switches the prompter output. The caller assigns OptionData and
''' shows the form with an owner. Load sets the shared font, centres the form over the owner, fills
''' the key list, selects the entry matching the stored key and loads the procedure picture. OK
''' writes the selection back into OptionData, while Cancel closes without touching it.
''' </summary>
Public Class SettingsForm

    Private m_OptionData As OptionData = Nothing
    Private m_Resources As ResourceAccess = Nothing
    Private m_CommonResources As ResourceAccess = Nothing

    Public Property OptionData() As OptionData
        Get
            Return m_OptionData
        End Get
        Set(ByVal value As OptionData)
            m_OptionData = value
        End Set
    End Property

    Public Sub New()
        ' Both resource readers are created before InitializeComponent and are read in Load for
        ' the font, the key list texts and nothing else here.
        m_Resources = New ResourceAccess("SettingsForm")
        m_CommonResources = New ResourceAccess("VirtualRemoteToolAssist")

        InitializeComponent()
    End Sub

    'フォームロード
    Private Sub SettingsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fontCommon As System.Drawing.Font = _
            New Drawing.Font(m_CommonResources.GetString("CommonFontName"), Single.Parse(m_CommonResources.GetString("CommonFontSize")), Drawing.FontStyle.Regular)

        'フォントを設定する
        Call CommonLib.FormFontInit(Me, fontCommon)

        Me.StartPosition = FormStartPosition.Manual
        ' Integer division centres the form: an owner at X 100 and 600 wide, with a 400-wide form,
        ' gives X 200. Load reads Me.Owner, so the form must be shown with an owner.
        Me.Location = New System.Drawing.Point(Me.Owner.Location.X + (Me.Owner.Width - Me.Width) \ 2, Me.Owner.Location.Y + (Me.Owner.Height - Me.Height) \ 2)

        'プロンプター・出力スイッチ切替キーの再設定
        Me.cboOutSwKey.Items.Clear()
        ' The array bound of 12 gives thirteen entries, at indexes 0 to 12.
        Me.cboOutSwKey.Items.AddRange(New Object(12) {m_Resources.GetString("cboOutSwKey.Items"), m_Resources.GetString("cboOutSwKey.Items1"), m_Resources.GetString("cboOutSwKey.Items2"), m_Resources.GetString("cboOutSwKey.Items3"), m_Resources.GetString("cboOutSwKey.Items4"), m_Resources.GetString("cboOutSwKey.Items5"), m_Resources.GetString("cboOutSwKey.Items6"), m_Resources.GetString("cboOutSwKey.Items7"), m_Resources.GetString("cboOutSwKey.Items8"), m_Resources.GetString("cboOutSwKey.Items9"), m_Resources.GetString("cboOutSwKey.Items10"), m_Resources.GetString("cboOutSwKey.Items11"), m_Resources.GetString("cboOutSwKey.Items12")})
        If OptionData.OutputSwitchKeyVal.F1 <= OptionData.OutputSwitchKey And OptionData.OutputSwitchKey <= OptionData.OutputSwitchKeyVal.F12 Then
            ' The list index is one more than the key value, so the first entry stands for any
            ' stored key outside F1 to F12.
            Me.cboOutSwKey.SelectedIndex = OptionData.OutputSwitchKey + 1
        Else
            Me.cboOutSwKey.SelectedIndex = 0
        End If

        Dim currentFolder As String = System.IO.Directory.GetCurrentDirectory()
        ' The fifth entry of ImageProcedure names the picture, resolved against the current
        ' working directory rather than the program's own folder.
        Dim imageFileName As String = currentFolder + "\" + OptionData.ImageProcedure(4)
        Dim imageFileFullPath As String
        If System.IO.File.Exists(imageFileName) = True Then
            imageFileFullPath = "file:///" + imageFileName
        Else
            Console.WriteLine("'" + imageFileName + "' is not found.")
            imageFileFullPath = Nothing
        End If
        ' A missing file leaves ImageLocation as Nothing, so the picture box stays visible but
        ' empty.
        If Not (imageFileFullPath Is Nothing) Then
            Me.picProcedureImage.ImageLocation = imageFileFullPath
        Else
            Me.picProcedureImage.ImageLocation = Nothing
        End If
        Me.picProcedureImage.WaitOnLoad = True
        Me.picProcedureImage.Visible = True

        ' The key label and list sit 8 pixels below the picture box, whatever its size from the
        ' designer.
        lblOutSwKey.Top = (picProcedureImage.Top + picProcedureImage.Height + 8)
        cboOutSwKey.Top = lblOutSwKey.Top

    End Sub

    'OKボタン
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim iOutSwKey As Integer

        'プロンプター・出力スイッチ切替キーの保存
        iOutSwKey = Me.cboOutSwKey.SelectedIndex - 1
        ' Subtracting one reverses the offset used in Load. Any result outside the range from
        ' NotSetting to F12 is stored as NotSetting.
        If iOutSwKey < OptionData.OutputSwitchKeyVal.NotSetting Or OptionData.OutputSwitchKeyVal.F12 < iOutSwKey Then
            iOutSwKey = OptionData.OutputSwitchKeyVal.NotSetting
        End If
        OptionData.OutputSwitchKey = iOutSwKey

        'オプション設定画面を閉じる
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    'キャンセルボタン
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'オプション設定画面を閉じる
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
