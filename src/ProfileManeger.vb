''' <summary>
''' Reads Profile.ini from the current working directory through one IniFileAccess, created in the
''' constructor and shared by the methods that read the file. CheckProfileParameter validates the
''' file's structure on its own and returns a PROFILE_STS value: it turns each Models key into a
''' model code and requires every valid model's Functions and InputTerminal sections to hold
''' entries. GetProfileData first resets an OptionData to built-in defaults with ProfileSettingInit.
''' It then finds the model for a type, subcategory and version triple and overlays that model's
''' step images and its input terminal code and names. GetProfileData does not call
''' CheckProfileParameter.
''' </summary>
Public Class ProfileManeger

    ''' <summary>
    ''' CheckProfileParameter returns these as Integers: 0 when every check passes, -1 when the file
    ''' is absent, -2 for bad content or any exception, and -3 when no Models entry is usable.
    ''' </summary>
    Private Enum PROFILE_STS
        PROFILE_ISAVAILABLE = 0     'Pofile.ini参照可能
        PROFILE_NOTFOUND = -1       'Profile.ini不在
        PROFILE_NOTAVAILABLE = -2   'Profile.ini内容不正
        PROFILE_ZEROMODEL = -3      '有効な機種が無い
    End Enum

    Private Const PROFILENAME As String = "Profile.ini"

    Private Const SECTION_HEADERINFO As String = "Header Info"
    Private Const SECTION_MODELS As String = "Models"
    Private Const SECTION_FUNCTIONS As String = "Functions"
    Private Const SECTION_INPUTTERMINAL As String = "InputTerminal"

    Private Const KeyMagicCode As String = "MagicCode"
    Private Const KeyRevCode As String = "RevCode"
    Private Const KeyProfileVersion As String = "ProfileVersion"
    Private Const KeyExtraVersion As String = "ExtraVersion"

    Private Const KeyPictureImage As String = "PictureImage"
    Private Const KeyInputCount As String = "Count"
    Private Const KeyInputCode As String = "Code"
    Private Const KeyInputName As String = "Name"
    Private Const KeyInputCodeStr As String = "InputCode"

    ''' <summary>
    ''' Compared exactly with the MagicCode value in [Header Info]; any difference, spaces included,
    ''' rejects the file.
    ''' </summary>
    Private Const FILE_MAGIC_CODE As String = "258-0017-686-1-5F"
    Private Const TERM_MAX As Integer = 35

    Private Const DEF_INPUTTERMINALNAME As String = "COMPUTER1"
    Private Const DEF_INPUTTERMINALNAME_JPN As String = "コンピュータ１"
    Private Const DEF_IMAGEPROCEDURE1 As String = "VRT_Step1_E.png"
    Private Const DEF_IMAGEPROCEDURE2 As String = "VRT_Step2_E.png"
    Private Const DEF_IMAGEPROCEDURE3 As String = "VRT_Step3_E.png"
    Private Const DEF_IMAGEPROCEDURE4 As String = "VRT_Step4_E.png"
    Private Const DEF_IMAGEPROCEDURE5 As String = "VRT_Step5_E.png"
    Private Const DEF_IMAGEPROCEDURE6 As String = "VRT_Step6_E.png"

    '1行あたりのINPUT端子の数
    Private Const INPUT_TERM_NAME_LIST_ONE_LINE As Integer = 4

    ''' <summary>
    ''' Set once in the constructor and read through IniAccess.
    ''' </summary>
    Private m_Ini As IniFileAccess = Nothing
    Private ReadOnly Property IniAccess() As IniFileAccess
        Get
            Return m_Ini
        End Get
    End Property


    Public Sub New()
        Dim AppPath As String

        ' The file is looked up in the current working directory, which need not be the
        ' executable's folder. File.Exists in ProfileSettingInit resolves the relative image names
        ' against the same directory.
        AppPath = System.IO.Directory.GetCurrentDirectory()
        System.Console.WriteLine("ApplicationPath: {0}", AppPath)

        m_Ini = New IniFileAccess(AppPath, PROFILENAME)

    End Sub

    '設定情報の初期化
    Public Sub ProfileSettingInit(ByRef OptData As OptionData, ByVal LangCodeTbl As LanguageCodeTable)
        Dim iIndex As Integer
        Dim arylsNames() As String

        ' Language rows 0 to 2 all start with the same terminal name and six step images, so a
        ' missing profile entry still leaves a value in place. Row 1 then gets
        ' DEF_INPUTTERMINALNAME_JPN.
        For iIndex = 0 To 2
            OptData.InputTerminalNameList(iIndex) = DEF_INPUTTERMINALNAME
            OptData.ImageProcedureList(iIndex, 0) = DEF_IMAGEPROCEDURE1
            OptData.ImageProcedureList(iIndex, 1) = DEF_IMAGEPROCEDURE2
            OptData.ImageProcedureList(iIndex, 2) = DEF_IMAGEPROCEDURE3
            OptData.ImageProcedureList(iIndex, 3) = DEF_IMAGEPROCEDURE4
            OptData.ImageProcedureList(iIndex, 4) = DEF_IMAGEPROCEDURE5
            OptData.ImageProcedureList(iIndex, 5) = DEF_IMAGEPROCEDURE6
        Next iIndex
        OptData.InputTerminalNameList(1) = DEF_INPUTTERMINALNAME_JPN

        ' Only names that exist as files replace the defaults, and only in the row given by
        ' LangCodeTbl.CurrentLanguageCode, which must be 0 to 2. For English, an existing
        ' VRT_Step3_E.PNG replaces column 2 of that row.
        arylsNames = GetImageProcedureNameList(LangCodeTbl)
        For iIndex = 0 To OptionData.PROCEDURE_MAX
            If System.IO.File.Exists(arylsNames(iIndex)) = True Then
                OptData.ImageProcedureList(LangCodeTbl.CurrentLanguageCode, iIndex) = arylsNames(iIndex)
            End If
        Next iIndex

        ' ImageProcedure is copied from the same row, so it reflects the file checks above;
        ' GetProfileData later overwrites its entries in place.
        OptData.ImageProcedure(0) = OptData.ImageProcedureList(LangCodeTbl.CurrentLanguageCode, 0)
        OptData.ImageProcedure(1) = OptData.ImageProcedureList(LangCodeTbl.CurrentLanguageCode, 1)
        OptData.ImageProcedure(2) = OptData.ImageProcedureList(LangCodeTbl.CurrentLanguageCode, 2)
        OptData.ImageProcedure(3) = OptData.ImageProcedureList(LangCodeTbl.CurrentLanguageCode, 3)
        OptData.ImageProcedure(4) = OptData.ImageProcedureList(LangCodeTbl.CurrentLanguageCode, 4)
        OptData.ImageProcedure(5) = OptData.ImageProcedureList(LangCodeTbl.CurrentLanguageCode, 5)

        ' The name is picked by OptData.CurrentLanguage, while the image row was picked by
        ' LangCodeTbl.CurrentLanguageCode; these are separate values.
        OptData.InputTerminal = 1
        OptData.InputTerminalName = OptData.InputTerminalNameList(OptData.CurrentLanguage)

    End Sub

    '画像ファイル名の設定
    Private Function GetImageProcedureNameList(ByVal LangCodeTbl As LanguageCodeTable) As String()
        Dim ailsRes(5) As String
        Dim argLang As String

        ' Japanese and English replace the table's string with "J" and "E", and other languages
        ' keep what GetArgLanguageCodeString returned. Step 6 in Japanese gives VRT_Step6_J.PNG.
        argLang = LangCodeTbl.GetArgLanguageCodeString(LangCodeTbl.CurrentLanguageCode)
        If LangCodeTbl.CurrentLanguageCode = LanguageCodeTable.LANGUAGE_CODE.LC_JAPANESE Then
            argLang = "J"
        ElseIf LangCodeTbl.CurrentLanguageCode = LanguageCodeTable.LANGUAGE_CODE.LC_ENGLISH Then
            argLang = "E"
        End If
        ailsRes(0) = String.Format("VRT_Step{0}_{1}.PNG", 1, argLang)
        ailsRes(1) = String.Format("VRT_Step{0}_{1}.PNG", 2, argLang)
        ailsRes(2) = String.Format("VRT_Step{0}_{1}.PNG", 3, argLang)
        ailsRes(3) = String.Format("VRT_Step{0}_{1}.PNG", 4, argLang)
        ailsRes(4) = String.Format("VRT_Step{0}_{1}.PNG", 5, argLang)
        ailsRes(5) = String.Format("VRT_Step{0}_{1}.PNG", 6, argLang)
        Return ailsRes

    End Function

    ''' <summary>
    ''' Checks run in order and the first failure returns: missing file, wrong magic code, empty
    ''' Models section, no parsable model key, then the first model without a non-empty Functions or
    ''' InputTerminal section. Any exception also gives PROFILE_NOTAVAILABLE. One example is a
    ''' Models line with no "=", where Substring(0, -1) throws.
    ''' </summary>
    Public Function CheckProfileParameter() As Integer     '-1: 未対応　 0: 対応

        Dim nMdlCnt As Integer = 0
        Dim nCntIdx As Integer
        Dim strIniFilePath As String
        Dim iMax As Integer               'Result of GetPrivateProfileSection API
        Dim iComPos As Integer
        Dim nMdlCode As Integer
        Dim arynMdlCode() As Integer
        Dim arysBuf() As String
        Dim sMagicCode As String
        Dim sBufKeys() As String
        Dim sFuctSec As String
        Dim sInputSec As String

        'ファイルパス名を取得
        Try
            strIniFilePath = IniAccess.IniFilePath

            If System.IO.File.Exists(strIniFilePath) = False Then
                System.Console.WriteLine("Profile.ini is not found.")
                Return PROFILE_STS.PROFILE_NOTFOUND
            End If

            '< Header Info>
            'MagicCode = 258 - 0017 - 686 - 1 - 5F 
            sMagicCode = IniAccess.GetProfileString(SECTION_HEADERINFO, KeyMagicCode, "")
            If sMagicCode <> FILE_MAGIC_CODE Then
                System.Console.WriteLine("MagicCode is Failed.")
                Return PROFILE_STS.PROFILE_NOTAVAILABLE
            End If

            'Models
            ReDim sBufKeys(0)
            ' The return value is used as the number of key=value lines that the loop below reads
            ' from sBufKeys.
            iMax = IniAccess.GetProfileSection(SECTION_MODELS, sBufKeys)
            If iMax = 0 Then
                System.Console.WriteLine("ModelCnt is ZERO.")
                Return PROFILE_STS.PROFILE_ZEROMODEL
            End If
            ' ReDim gives iMax + 1 slots, so there is room even if every entry is valid. Valid
            ' models are packed from index 0, and nMdlCnt counts them.
            ReDim arynMdlCode(iMax)
            ReDim arysBuf(iMax)

            For nCntIdx = 0 To iMax - 1
                ' The text before the first "=" is the hex key, and the text after it is the model
                ' name used to build section names. For "0A0102=ABC" the key gives 655618, and the
                ' sections checked are "ABC Functions" and "ABC InputTerminal".
                iComPos = sBufKeys(nCntIdx).IndexOf("=")
                sMagicCode = sBufKeys(nCntIdx).Substring(0, iComPos)
                nMdlCode = GetEffectMdlCode(sMagicCode)
                If nMdlCode <> -1 Then
                    arynMdlCode(nMdlCnt) = nMdlCode
                    arysBuf(nMdlCnt) = sBufKeys(nCntIdx).Substring(iComPos + 1)
                    nMdlCnt = nMdlCnt + 1
                End If
            Next nCntIdx

            If nMdlCnt = 0 Then
                System.Console.WriteLine("Available Model is ZERO.")
                Return PROFILE_STS.PROFILE_ZEROMODEL
            End If
            '2. FunctionsとInputTerminalについて　（必須）

            For nCntIdx = 0 To nMdlCnt - 1

                'FunctionsとInputTerminalについて　（必須）
                sFuctSec = arysBuf(nCntIdx) + Space(1) + SECTION_FUNCTIONS

                ' The loop stops at the first model whose section is missing or empty, so later
                ' models are not examined.
                If LoadProfileFunction(sFuctSec) = False Then
                    System.Console.WriteLine("[Functions] Parameter is Failed.")
                    Return PROFILE_STS.PROFILE_NOTAVAILABLE
                End If

                sInputSec = arysBuf(nCntIdx) + Space(1) + SECTION_INPUTTERMINAL

                If LoadProfileInputTerm(sInputSec) = False Then
                    System.Console.WriteLine("[InputTerminal] Parameter is Failed.")
                    Return PROFILE_STS.PROFILE_NOTAVAILABLE
                End If
            Next nCntIdx

        Catch ex As Exception
            System.Console.WriteLine("CheckProfileParameter : {0}", ex.Message)
            Return PROFILE_STS.PROFILE_NOTAVAILABLE
        End Try

        Return PROFILE_STS.PROFILE_ISAVAILABLE    'OK

    End Function

    Private Function GetEffectMdlCode(ByVal sMdlCode As String) As Integer

        Dim iRes As Integer = -1

        Dim iLen As Integer
        Dim sCate As String
        Dim sSubCate As String
        Dim sVersion As String
        Dim sExtra As String
        Dim Category As Integer
        Dim SubCate As Integer
        Dim Version As Integer
        Dim Extra As Integer

        ' Keys of 6 or 8 characters are read as two-digit hex fields: category, subcategory,
        ' version and, for 8 characters, the extra version. "0A0102" gives 10*65536 + 1*256 + 2 =
        ' 655618. "0A010203" gives 10*16777216 + 1*65536 + 2*256 + 3 = 167838211. Any other
        ' length, or a field that is not hex, gives -1.
        iLen = sMdlCode.Length
        If (iLen = 6) Or (iLen = 8) Then
            sCate = sMdlCode.Substring(0, 2)
            sSubCate = sMdlCode.Substring(2, 2)
            sVersion = sMdlCode.Substring(4, 2)
            If iLen = 8 Then
                sExtra = sMdlCode.Substring(6, 2)
            Else
                ' Extra is parsed for 6-character keys too, but the 6-character result leaves it
                ' out.
                sExtra = "FF"
            End If

            Try
                Category = Convert.ToInt32(sCate, 16)
                SubCate = Convert.ToInt32(sSubCate, 16)
                Version = Convert.ToInt32(sVersion, 16)
                Extra = Convert.ToInt32(sExtra, 16)

            Catch ex As Exception
                Return iRes
            End Try
            If iLen = 8 Then
                iRes = Category * 16777216 + SubCate * 65536 + Version * 256 + Extra
            Else
                iRes = Category * 65536 + SubCate * 256 + Version
            End If
        End If

        Return iRes

    End Function

    ''' <summary>
    ''' Passes as long as the section has at least one entry; the entries themselves are not read.
    ''' </summary>
    Private Function LoadProfileFunction(ByVal sSection As String) As Boolean

        Dim iMax As Integer
        Dim sBufKeys() As String

        Try
            ReDim sBufKeys(0)
            iMax = IniAccess.GetProfileSection(sSection, sBufKeys)
            If iMax = 0 Then
                System.Console.WriteLine("LoadProfileFunction: Parameter is not found.")
                Return False
            End If

        Catch ex As Exception
            System.Console.WriteLine("LoadProfileFunction : {0}", ex.Message)
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' The same test as LoadProfileFunction, applied to the InputTerminal section.
    ''' </summary>
    Private Function LoadProfileInputTerm(ByVal sSection As String) As Boolean

        Dim iMax As Integer
        Dim sBufKeys() As String

        Try

            ReDim sBufKeys(0)
            iMax = IniAccess.GetProfileSection(sSection, sBufKeys)
            If iMax = 0 Then
                System.Console.WriteLine("LoadProfileInputTerm: Parameter is not found.")
                Return False
            End If

        Catch ex As Exception
            System.Console.WriteLine("LoadProfileInputTerm : {0}", ex.Message)
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Returns False only when no Models entry matches or an exception occurs. Missing image or
    ''' input terminal entries keep the defaults and still return True. ProfileSettingInit runs
    ''' first, so WizardOpt is reset to defaults even when False is returned.
    ''' </summary>
    Public Function GetProfileData(ByVal Type As Integer, ByVal SubId As Integer, ByVal Version As Integer, _
                                   ByRef WizardOpt As OptionData, ByVal LangCodeTbl As LanguageCodeTable) As Boolean

        Dim ModelCode As Integer
        Dim InputCode As Integer
        Dim nCntIdx As Integer
        Dim sModelKey As String
        Dim sImgKey As String
        Dim sModelCode As String
        Dim sFuctSec As String
        Dim sImgSec As String
        Dim sImgKeyBase As String
        Dim sInputSec As String
        Dim sInputKeyBase As String
        Dim sInputTermName() As String

        Dim sLang As String
        Dim sInputCode As String
        Dim sHexCode As String
        Dim sNameValue As String
        Dim sCode As String

        Try

            System.Console.WriteLine(">> Profile.ini Load Start!")

            ProfileSettingInit(WizardOpt, LangCodeTbl)

            'INIファイルのModelsセクション“<カテゴリ><サブカテゴリ><VersionNo><ExtraVersion>=<モデル記号>”について、
            '読み込んだカテゴリ・サブカテゴリ・VersionNoから該当するモデル記号を検索する。
            ModelCode = ((Type * 65536) + (SubId * 256) + (Version))
            ' "X6" gives six uppercase hex digits without the extra version. Type 10, SubId 1,
            ' Version 2 gives "0A0102", the 6-digit form of the Models key.
            sModelKey = ModelCode.ToString("X6")
            ' Only the 6-digit key is looked up, so a Models entry written with an 8-digit key,
            ' which includes the extra version, is never matched here.
            sModelCode = IniAccess.GetProfileString(SECTION_MODELS, sModelKey, "")

            ' In Visual Basic, comparing a String with Nothing using = is also true for "", so an
            ' empty value counts as no match.
            If sModelCode = Nothing Then
                System.Console.WriteLine("ModelCode is no match! '{0}'", sModelKey)
                Return False
            End If

            'Functionのキー名"PictureImage"から画像セクションを割り出し、割り出された画像セクション名から
            ' “Step<手順No.>ALL”で指定された操作手順画像ファイル名を読み込む。
            sFuctSec = sModelCode + Space(1) + SECTION_FUNCTIONS
            sImgSec = IniAccess.GetProfileString(sFuctSec, KeyPictureImage, "")
            ' An empty PictureImage value skips the loop and leaves the images set by
            ' ProfileSettingInit.
            If sImgSec <> Nothing Then
                sLang = LangCodeTbl.GetArgLanguageCodeString(LangCodeTbl.CurrentLanguageCode)
                For nCntIdx = 0 To OptionData.PROCEDURE_MAX
                    sImgKeyBase = "Step" + (nCntIdx + 1).ToString() + "ALL"
                    sImgKey = "Step" + (nCntIdx + 1).ToString() + sLang
                    sCode = IniAccess.GetProfileString(sImgSec, sImgKeyBase, Nothing)
                    sNameValue = IniAccess.GetProfileString(sImgSec, sImgKey, Nothing)

                    System.Console.WriteLine("Model[{0}] {1} Image File : '{2}'", sModelCode, sImgKeyBase, sCode)
                    System.Console.WriteLine("Model[{0}] {1} Image File : '{2}'", sModelCode, sImgKey, sNameValue)

                    ' The language key is applied after the ALL key, so when Step2ALL and Step2
                    ' plus sLang both exist, the language one wins. When neither exists, the entry
                    ' keeps its earlier value.
                    If sCode <> Nothing Then
                        WizardOpt.ImageProcedure(nCntIdx) = sCode
                    End If
                    If sNameValue <> Nothing Then
                        WizardOpt.ImageProcedure(nCntIdx) = sNameValue
                    End If
                Next nCntIdx
            End If

            '"KeyInputCode"から入力ターミナルセクションを割り出し、割り出された入力ターミナルセクション名から
            ' “InputTerminal<n><m>=<キーコード>”：キーコード m(1～10)
            sInputSec = sModelCode + Space(1) + SECTION_INPUTTERMINAL
            ' InputCode's value is itself the name of another key in the same section, and that
            ' key holds the terminal code.
            sInputCode = IniAccess.GetProfileString(sInputSec, KeyInputCodeStr, "")
            If sInputCode <> Nothing Then

                sCode = IniAccess.GetProfileString(sInputSec, sInputCode, "")
                If sCode <> Nothing Then
                    ' The last character is dropped and the rest is read as hex by CType. A
                    ' three-character value starting "1A" becomes "&H1A", so InputCode is 26. A
                    ' one-character value leaves just "&H", and a result above 255 does not fit a
                    ' Byte; both throw, so False is returned.
                    sHexCode = "&H" & Left(sCode, Len(sCode) - 1)
                    InputCode = CType(sHexCode, Byte)
                    System.Console.WriteLine("Model[{0}] InputCode is '{1}'", sModelCode, InputCode)

                    WizardOpt.InputTerminal = InputCode

                    ' The first Len(KeyInputCode) = 4 characters of the key name are removed,
                    ' whatever they are, and "Name" is put in front, so "Code12" leads to
                    ' "Name12". A key name shorter than four characters makes Substring throw.
                    sInputKeyBase = sInputCode.Substring(Len(KeyInputCode))
                    sNameValue = KeyInputName + sInputKeyBase

                    '"KeyInputName<n><m>" の　キー値を日本語、英語、フランス語、スペイン語の順で
                    ' ３つ取得し、言語の数に対応した入力端子文字列のリストを生成する。
                    sInputTermName = GetInputTermNameList(sInputSec, sNameValue)

                    ' GetInputTermNameList returns three entries normally and a single entry after
                    ' an exception, which UBound > 0 tells apart. A missing name key still yields
                    ' three entries, all Nothing, and passes this test.
                    If UBound(sInputTermName) > 0 Then
                        For nCntIdx = 1 To 2
                            ' Entries 1 and 2 that are still empty fall back to entry 0, which may
                            ' itself be Nothing.
                            If sInputTermName(nCntIdx) = Nothing Then

                                sInputTermName(nCntIdx) = sInputTermName(0)

                            End If
                        Next nCntIdx

                        WizardOpt.InputTerminalNameList = sInputTermName
                        ' The whole array replaces InputTerminalNameList, so the defaults from
                        ' ProfileSettingInit are discarded. The name is picked by CurrentLanguage,
                        ' which must be 0 to 2.
                        WizardOpt.InputTerminalName = sInputTermName(WizardOpt.CurrentLanguage)
                    Else
                        System.Console.WriteLine("Model[{0}] '{1}' Key is not found", sModelCode, sNameValue)

                    End If
                Else
                    System.Console.WriteLine("Model[{0}] '{1}' key is not found.", sModelCode, sInputCode)
                End If

            Else
                System.Console.WriteLine("Model:{0} '{1}' key not Found.", sModelCode, KeyInputCodeStr)

            End If


        Catch ex As Exception
            System.Console.WriteLine("GetProfileData Error : {0}", ex.Message)
            Return False
        End Try

        Return True
    End Function

    Private Function GetInputTermNameList(ByVal sSection As String, ByVal sKeyBase As String) As String()

        Dim sKey As String
        Dim sName As String
        Dim ailsRes(2) As String
        Dim ailsTmp() As String
        Dim ComPos As Integer
        Dim ListCnt As Integer
        Dim jIdx As Integer
        Dim iRet As Integer
        Dim kIdx As Integer
        Dim nIdx As Integer


        Try

            For nIdx = 0 To 2
                ailsRes(nIdx) = Nothing
            Next

            iRet = 0
            For nIdx = 0 To iRet
                If nIdx = 0 Then
                    sKey = sKeyBase
                Else
                    sKey = sKeyBase + "_" + nIdx.ToString()
                End If

                sName = IniAccess.GetProfileString(sSection, sKey, Nothing)
                If sName <> Nothing Then
                    ComPos = sName.IndexOf(",")
                    ' A comma anywhere, the first character included, splits the value.
                    If ComPos >= 0 Then
                        ailsTmp = Split(sName, ",")
                    Else
                        ' Without a comma, the whole value becomes element 0, and entries 1 and 2
                        ' stay Nothing.
                        ReDim ailsTmp(0)
                        ailsTmp(0) = sName
                    End If

                    ListCnt = UBound(ailsTmp)
                    For jIdx = 0 To 3
                        If jIdx <= ListCnt Then
                            ' A name lands at kIdx = nIdx * INPUT_TERM_NAME_LIST_ONE_LINE + jIdx,
                            ' and only kIdx 0 to 2 are kept. For "A,B,C,D" on sKeyBase, A, B and C
                            ' fill entries 0 to 2, and D is dropped at kIdx 3.
                            kIdx = (nIdx * INPUT_TERM_NAME_LIST_ONE_LINE) + jIdx
                            If kIdx < 3 Then
                                ' An empty field, such as the middle one in "A,,C", equals Nothing
                                ' and leaves its entry Nothing; GetProfileData later copies entry
                                ' 0 into it.
                                If ailsTmp(jIdx) <> Nothing Then
                                    ailsRes(kIdx) = ailsTmp(jIdx)
                                End If
                            Else
                                '3つ超え
                                Exit For
                            End If
                        End If
                    Next jIdx
                End If

            Next nIdx

            Return ailsRes
        Catch ex As Exception
            System.Console.WriteLine("GetProfileData Error : {0}", ex.Message)

            ' A one-element array marks failure; GetProfileData's UBound test then skips the name
            ' update.
            Dim Rtnull(0) As String
            Return Rtnull
        End Try

    End Function

End Class
