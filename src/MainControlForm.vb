Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Reflection

Public Class MainControlForm

    '''<summary>起動する実行ファイル</summary>
    Private Const VRT_EXENAME = "VirtualRemoteTool.exe"

    ''' <summary>VirtualRemoteToolの本体のPROCESS名</summary>
    Private Const VRT_APPNAME = "VirtualRemoteTool"

    ''' <summary>リソースアクセスオブジェクト格納バッファ</summary>
    Private m_Resources As ResourceAccess = Nothing

    ''' <summary>
    ''' Window parameters that keep the launcher invisible: a tool window with popup style and
    ''' zero size, so nothing shows on screen or in Alt+Tab. Assigning Style and ExStyle
    ''' replaces the base form's bits.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams
            cp = MyBase.CreateParams
            cp.ExStyle = &H80 'ツールウィンドウとする
            cp.Style = &H80000000 Or &H10000000 Or &H80000 Or &H10000 'タイトルバーなしウィンドウで移動できないものとする
            cp.Height = 0 '高さ0
            cp.Width = 0 '幅0
            Return cp
        End Get
    End Property


    ''' <summary>デフォルトコンストラクタ</summary>
    Public Sub New()
        MyBase.New()
        ' Must exist before InitializeComponent and Load, because Load reads the font name and
        ' size from it.
        m_Resources = New ResourceAccess("VirtualRemoteToolAssist")

        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Formをロードするときのイベント
    ''' </summary>
    Private Sub MainControlForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'フォントを設定する

        Dim ff As New Font(m_Resources.GetString("CommonFontName"), Single.Parse(m_Resources.GetString("CommonFontSize")), FontStyle.Regular)

        FormFontInit(Me, ff)


        '起動パラメータを展開し、実行ファイルの起動を行う
        AppEnd(1)
    End Sub

    ''' <summary>
    ''' アプリの終了
    ''' </summary>
    ''' <param name="Mode">0:無条件終了 1:実行ファイル起動後に終了</param>
    Private Sub AppEnd(ByVal Mode As Integer)
        Dim expath As String
        Dim exfullpath As String
        Dim parameters As String = Nothing
        Dim arg As String
        Dim ex As Exception
        Dim errmsg As String
        Dim errtitle As String

        'ウィンドウは消す
        Me.Hide()

        If Mode = 1 Then


            expath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
            ' The tool is looked up next to this assembly, not in the working directory.
            exfullpath = expath & "\" & VRT_EXENAME

            '引数を作る
            For Each arg In My.Application.CommandLineArgs
                Console.WriteLine(arg)
                ' Arguments are joined with spaces and no quoting, so a and b give " a b".
                ' With no arguments, parameters stays Nothing.
                parameters = parameters & " " & arg
            Next


            ' A failed start only shows a localized message; the launcher exits either way.
            Try


                '本体を起動する
                Process.Start(exfullpath, parameters)


            Catch ex
                Console.WriteLine(ex.Message)

                errtitle = m_Resources.GetString("CommonAppName")
                errmsg = m_Resources.GetString("CommonAppExecuteErr")

                MessageBox.Show(errmsg, errtitle, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

        End If


        ' Ends the message loop from inside Load, so Application.Run in Main returns at once.
        Application.Exit()
    End Sub
    ''' <summary>
    ''' フォームの全コントロールのフォントをセットする
    ''' </summary>
    Private Sub FormFontInit(ByRef TargetCtl As Control, ByVal SetFont As Font)
        Dim ctladd As Control

        ' Every control in the tree shares the one Font instance.
        TargetCtl.Font = SetFont

        If TargetCtl.HasChildren = True Then
            For Each ctladd In TargetCtl.Controls
                FormFontInit(ctladd, SetFont)
            Next
        End If

    End Sub
End Class
