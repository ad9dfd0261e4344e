' Looks up strings and objects by name in resources embedded in the running assembly, using the
' culture captured from the current thread. Lookups keep that culture until InitCulture is called
' again, so a caller that changes the thread's culture must call InitCulture afterwards.
Option Explicit On 

Imports System.Globalization
Imports System.Reflection
Imports System.Resources
Imports System.Threading

Public Class ResourceAccess
    ''' <summary>カレントカルチャ（CultureInfo）</summary>
    Private m_ci As CultureInfo

    ''' <summary>このアセンブリのリソースマネージャ（ResourceManager）</summary>
    Private m_rm As ResourceManager

    ''' <summary>コンストラクタ（カレントアセンブリで）</summary>
    ''' <param name="resname">VirtualRemoteToolAssist等</param>
    Public Sub New(ByVal resname As String)
        InitResourceManager(resname)
    End Sub

    ''' <summary>リソースマネージャを初期化する</summary>
    ''' <param name="resname">VirtualRemoteToolAssist等</param>
    Private Sub InitResourceManager(ByVal resname As String)
        ' リソース名から拡張子を取り除く 
        Dim asmname As String
        'アセンブリ名を取得する（VirtualRemoteToolAssist等）
        asmname = [Assembly].GetExecutingAssembly().FullName
        ' コロンまで(拡張子を取り除く)
        asmname = asmname.Substring(0, asmname.IndexOf(","))
        ' 例：リソース namespace と resource source file の実際の位置とあわせること。
        asmname += "."
        ' The base name is the assembly's simple name, the text before the first comma of
        ' FullName, then a dot and resname; for an assembly named A and resname
        ' "VirtualRemoteToolAssist" it is "A.VirtualRemoteToolAssist".
        asmname += resname

        m_rm = New ResourceManager(asmname, System.Reflection.Assembly.GetExecutingAssembly)

        'カレントカルチャを得る
        InitCulture()
    End Sub

    ''' <summary>カレントカルチャを初期化する</summary>
    Public Sub InitCulture()
        'カレントカルチャを得る
        m_ci = Thread.CurrentThread.CurrentCulture

    End Sub

    ''' <summary>文字列を取得する</summary>
    ''' <param name="ResName">リソース名</param>
    ''' <returns>取得した文字列</returns>
    Public Function GetString(ByVal ResName As String) As String
        Dim res As String = ""

        If m_rm IsNot Nothing Then
            ' A name found in no culture gives Nothing, not the empty string set above, which
            ' remains only when there is no manager.
            res = m_rm.GetString(ResName, m_ci)
        End If


        Return res
    End Function

    ''' <summary>オブジェクトを取得する</summary>
    ''' <param name="ResName">リソース名</param>
    ''' <returns> 取得したオブジェクト </returns>
    Public Function GetObject(ByVal ResName As String) As Object
        Dim res As Object = Nothing

        If m_rm IsNot Nothing Then
            res = m_rm.GetObject(ResName, m_ci)
        End If


        Return res
    End Function
End Class
