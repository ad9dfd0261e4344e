' Maps each supported language (English, Japanese, Chinese) to a default encoding number and name,
' a GetPJCodePage value, a string-table offset, a culture name and a command-line token. The
' constructor fills one SortedList per setting, each keyed by LANGUAGE_CODE. The five lookup
' getters each come in pairs: one takes an explicit code, the other uses the current code.
' SetLanguageCodeByArg turns a command-line token into the current code, and SetCulture then
' applies that language's culture to the running thread.
Option Explicit On
Public Class LanguageCodeTable

#Region "定数"

    Public Const LANG_CODE_CHARA_ENG As String = "ENG"      'コマンドオプション時の言語指定文字列
    Public Const LANG_CODE_CHARA_JPN As String = "JPN"      'コマンドオプション時の言語指定文字列
    Public Const LANG_CODE_CHARA_CHI As String = "CHI"      'コマンドオプション時の言語指定文字列

    'Language Identifier
    Public Const LANG_LCID_ENG_ENI As Integer = 6153        'English (Ireland)
    Public Const LANG_LCID_ENG_ENA As Integer = 3081        'English (Australian)
    Public Const LANG_LCID_ENG_ENC As Integer = 4105        'English (Canadian)
    Public Const LANG_LCID_ENG_ENB As Integer = 9225        'English (Caribbean)
    Public Const LANG_LCID_ENG_ENJ As Integer = 8201        'English (Jamaica)
    Public Const LANG_LCID_ENG_ENW As Integer = 12297       'English (Malaysia)
    Public Const LANG_LCID_ENG_ENT As Integer = 11273       'English (Trinidad)
    Public Const LANG_LCID_ENG_ENZ As Integer = 5129        'English (New Zealand)
    Public Const LANG_LCID_ENG_ENP As Integer = 13321       'English (Phillipines)
    Public Const LANG_LCID_ENG_ENL As Integer = 10249       'English (Belize)
    Public Const LANG_LCID_ENG_ENG As Integer = 2057        'English (United Kingdom)
    Public Const LANG_LCID_ENG_ENS As Integer = 7177        'English (Zimbabwe)
    Public Const LANG_LCID_ENG_ENU As Integer = 1033        'English 

    Public Const LANG_LCID_JPN As Integer = 1041            'Japanese (Japan)

    Public Const LANG_LCID_CHI_PRC As Integer = 2052        'Chinese(Simplified)
    Public Const LANG_LCID_CHI_SGP As Integer = 4100        'Chinese(Singapore)
    Public Const LANG_LCID_CHI_TWN As Integer = 1028        'Chinese(Taiwan)
    Public Const LANG_LCID_CHI_HKS As Integer = 3076        'Chinese(HongKong)
    Public Const LANG_LCID_CHI_MCS As Integer = 5124        'Chinese(Macao Sar)

#End Region

#Region "プライベートメンバー"

    'レジストリのデフォルトエンコーディング値
    Private m_colInitialEncodingInt As SortedList

    'レジストリのデフォルトエンコーディング値
    Private m_colInitialEncodingString As SortedList

    'GPJのコードページ値
    Private m_colPJCodePage As SortedList

    '文字コード/文字列テーブルオフセット
    Private m_colStringTableOffset As SortedList

    '文字コード/カルチャー文字列
    Private m_colCultureString As SortedList


    'コマンドライン指定文字列/言語コード
    Private m_colLanguageCodeArg As SortedList

    '実行中の文字コード
    Private m_intCurrentLanguageCode As LANGUAGE_CODE

    Private m_disposed As Boolean = False

#End Region

#Region "プロパティ"

    ''' <summary>
    ''' Assigning here does no lookup, so a value with no table entry, such as LC_END, makes every
    ''' getter fall back to English.
    ''' </summary>
    Public Property CurrentLanguageCode() As LANGUAGE_CODE
        Get
            CurrentLanguageCode = m_intCurrentLanguageCode
        End Get
        Set(ByVal Value As LANGUAGE_CODE)
            m_intCurrentLanguageCode = Value
        End Set
    End Property


#End Region

#Region "enum"

    Public Enum LANGUAGE_CODE
        LC_ENGLISH = 0
        LC_JAPANESE = 1
        LC_CHINESE = 2
        ''' <summary>
        ''' LC_END has no entry in any table.
        ''' </summary>
        LC_END = 3

    End Enum

#End Region

#Region "コンストラクタ"

    Public Sub New()
        m_intCurrentLanguageCode = LANGUAGE_CODE.LC_ENGLISH
        MakeLanguageTables()
    End Sub

    Public Sub New(ByVal code As LANGUAGE_CODE)
        m_intCurrentLanguageCode = code
        MakeLanguageTables()
    End Sub

#End Region

#Region "プライベートメソッド"

    ''' <summary>
    ''' Builds six SortedLists with the same three keys each, and integer values are wrapped in
    ''' IntBox.
    ''' </summary>
    Private Sub MakeLanguageTables()

        'レジストリのデフォルトエンコーディング値
        m_colInitialEncodingInt = New SortedList
        ' These code page numbers pair with the encoding names in the next table: us-ascii,
        ' shift_jis and x-cp20936.
        m_colInitialEncodingInt.Add(LANGUAGE_CODE.LC_ENGLISH, New IntBox(20127))
        m_colInitialEncodingInt.Add(LANGUAGE_CODE.LC_JAPANESE, New IntBox(932))
        m_colInitialEncodingInt.Add(LANGUAGE_CODE.LC_CHINESE, New IntBox(20936))


        'レジストリのデフォルトエンコーディング値
        m_colInitialEncodingString = New SortedList
        m_colInitialEncodingString.Add(LANGUAGE_CODE.LC_ENGLISH, "us-ascii")
        m_colInitialEncodingString.Add(LANGUAGE_CODE.LC_JAPANESE, "shift_jis")
        m_colInitialEncodingString.Add(LANGUAGE_CODE.LC_CHINESE, "x-cp20936")


        'GPJのコードページ値
        m_colPJCodePage = New SortedList
        m_colPJCodePage.Add(LANGUAGE_CODE.LC_ENGLISH, New IntBox(0))
        m_colPJCodePage.Add(LANGUAGE_CODE.LC_JAPANESE, New IntBox(1))
        m_colPJCodePage.Add(LANGUAGE_CODE.LC_CHINESE, New IntBox(7))


        '文字コード/文字列テーブルオフセット
        m_colStringTableOffset = New SortedList
        ' Japanese reads the string table from offset 0, while English and Chinese share offset
        ' 4000.
        m_colStringTableOffset.Add(LANGUAGE_CODE.LC_ENGLISH, New IntBox(4000))
        m_colStringTableOffset.Add(LANGUAGE_CODE.LC_JAPANESE, New IntBox(0))
        m_colStringTableOffset.Add(LANGUAGE_CODE.LC_CHINESE, New IntBox(4000))


        '文字コード/カルチャー文字列
        m_colCultureString = New SortedList
        m_colCultureString.Add(LANGUAGE_CODE.LC_ENGLISH, "en-US")
        m_colCultureString.Add(LANGUAGE_CODE.LC_JAPANESE, "ja-JP")
        m_colCultureString.Add(LANGUAGE_CODE.LC_CHINESE, "zh-CN")

        'コマンドライン指定文字列/言語コード
        m_colLanguageCodeArg = New SortedList
        m_colLanguageCodeArg.Add(LANGUAGE_CODE.LC_ENGLISH, LANG_CODE_CHARA_ENG)
        m_colLanguageCodeArg.Add(LANGUAGE_CODE.LC_JAPANESE, LANG_CODE_CHARA_JPN)
        m_colLanguageCodeArg.Add(LANGUAGE_CODE.LC_CHINESE, LANG_CODE_CHARA_CHI)

    End Sub
#End Region

#Region "パブリックメソッド"


    Public Function GetEncodingInt(ByVal code As LANGUAGE_CODE) As Integer
        Dim Index As Integer
        ' SortedList keeps keys in ascending order, so the fallback index 0 is LC_ENGLISH.
        ' GetEncodingInt(LC_END) finds no key, gets -1 and returns 20127.
        Index = m_colInitialEncodingInt.IndexOfKey(code)

        If Index < 0 Then
            Index = 0
        End If

        Return CType(m_colInitialEncodingInt.GetByIndex(Index), IntBox).m_Number
    End Function


    Public Function GetEncodingString(ByVal code As LANGUAGE_CODE) As String
        Dim Index As Integer
        Index = m_colInitialEncodingString.IndexOfKey(code)

        If Index < 0 Then
            Index = 0
        End If

        Return CStr(m_colInitialEncodingString.GetByIndex(Index))
    End Function


    ''' <summary>
    ''' Returns 0, 1 or 7 for the three languages, with the same English fallback.
    ''' </summary>
    Public Function GetPJCodePage(ByVal code As LANGUAGE_CODE) As Integer
        Dim Index As Integer
        Index = m_colPJCodePage.IndexOfKey(code)

        If Index < 0 Then
            Index = 0
        End If

        Return CType(m_colPJCodePage.GetByIndex(Index), IntBox).m_Number
    End Function

    Public Function GetStringTableOffset(ByVal code As LANGUAGE_CODE) As Integer
        Dim Index As Integer
        Index = m_colStringTableOffset.IndexOfKey(code)

        If Index < 0 Then
            Index = 0
        End If

        Return CType(m_colStringTableOffset.GetByIndex(Index), IntBox).m_Number
    End Function


    Public Function GetCultureString(ByVal code As LANGUAGE_CODE) As String
        Dim Index As Integer
        Index = m_colCultureString.IndexOfKey(code)

        If Index < 0 Then
            Index = 0
        End If

        Return CStr(m_colCultureString.GetByIndex(Index))
    End Function

    ''' <summary>
    ''' The parameterless overloads read the current language code, so their results change once
    ''' CurrentLanguageCode or SetLanguageCodeByArg changes it.
    ''' </summary>
    Public Function GetEncodingInt() As Integer
        Return GetEncodingInt(m_intCurrentLanguageCode)
    End Function

    Public Function GetEncodingString() As String
        Return GetEncodingString(m_intCurrentLanguageCode)
    End Function

    Public Function GetPJCodePage() As Integer
        Return GetPJCodePage(m_intCurrentLanguageCode)
    End Function

    Public Function GetStringTableOffset() As Integer
        Return GetStringTableOffset(m_intCurrentLanguageCode)
    End Function

    Public Function GetCultureString() As String
        Return GetCultureString(m_intCurrentLanguageCode)
    End Function

    '
    '説明:	コマンドライン文字列をもとに現在の文字コードを設定する
    '
    '引数: CmdLineLanguage 	コマンドライン言語コード
    '返値:                               TRUE/FALSE 　成功/失敗'
    Public Function SetLanguageCodeByArg(ByVal CmdLineLanguage As String) As Boolean

        Dim blnRet As Boolean
        Dim Index As Integer

        blnRet = False

        ' IndexOfValue compares the whole string case-sensitively. "JPN" selects LC_JAPANESE,
        ' while "jpn", "" or an unknown token returns False and leaves the current code unchanged.
        ' CommandLineArguments.Language yields uppercase tokens such as "ENG" and "JPN" that fit
        ' this table.
        Index = m_colLanguageCodeArg.IndexOfValue(CmdLineLanguage)

        If Index >= 0 Then

            ' The key at the matched position is the language code, so this lookup runs from value
            ' to key.
            m_intCurrentLanguageCode = CType(m_colLanguageCodeArg.GetKey(Index), LanguageCodeTable.LANGUAGE_CODE)
            blnRet = True

        End If

        Return blnRet

    End Function

    Public Sub SetCulture()
        Dim strCultureString As String

        strCultureString = GetCultureString(m_intCurrentLanguageCode)

        ' Only the calling thread changes. UI culture steers resource lookup and culture steers
        ' formatting, and LC_CHINESE gives "zh-CN" for both.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(strCultureString)
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(strCultureString)

    End Sub

    Public Function GetArgLanguageCodeString(ByVal code As LANGUAGE_CODE) As String
        Dim Index As Integer
        Index = m_colLanguageCodeArg.IndexOfKey(code)

        ' Reverse of SetLanguageCodeByArg: LC_JAPANESE gives "JPN", and a code with no entry falls
        ' back to "ENG".
        If Index < 0 Then
            Index = 0
        End If

        Return CStr(m_colLanguageCodeArg.GetByIndex(Index))
    End Function

#End Region


End Class
