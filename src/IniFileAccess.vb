' Wraps the kernel32 private-profile (INI) functions for one file whose full path is fixed at
' construction. Each public method passes that path, together with a section and key, to the
' matching API call. It then turns the raw result into a .NET value: a string, an integer with a
' default, an array of section lines with their count, or a success flag. No state is kept apart
' from the path, so the calls need no particular order.
Option Strict On
Option Explicit On

Imports System.Text
Imports System.Runtime.InteropServices

Public Class IniFileAccess
    Protected m_sIniFilePath As String

    Public Sub New(ByVal sPath As String, ByVal sFileName As String)
        ' Nothing is opened or checked here; a missing file shows up only as defaults on read or
        ' as a failed write.
        m_sIniFilePath = sPath & "\" & sFileName
    End Sub
    Public ReadOnly Property IniFilePath() As String
        Get
            Return m_sIniFilePath
        End Get
    End Property


    Public Function GetProfileString(ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        ' Holds 1024 characters: the API copies at most 1023 plus a terminating null, so a longer
        ' value comes back cut. The returned length is ignored, and the buffer text up to the null
        ' is the result.
        Dim NewString As StringBuilder = New StringBuilder(1024)
        GetPrivateProfileString(SectionName, KeyName, DefaultValue, NewString, NewString.Capacity, IniFilePath)

        Return NewString.ToString
    End Function

    Public Function GetProfileInt(ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As Integer) As Integer
        Dim CodeInt As Integer = GetPrivateProfileInt(SectionName, KeyName, DefaultValue, IniFilePath)
        ' A stored 0, a missing key and text that parses to 0 all return DefaultValue, so this
        ' method yields 0 only when DefaultValue is 0.
        If (CodeInt = 0) Then
            CodeInt = DefaultValue
        End If
        Return CodeInt
    End Function

    Public Function GetProfileSection(ByVal SectionName As String, ByRef StrData() As String) As Integer
        Dim result As Integer
        Dim wStr As New StringBuilder(32767)
        Dim hMem As IntPtr
        Dim sSectionData As String
        Dim Ret As Integer
        Try
            ' The size passed counts characters, so the block holds 32767 of them.
            hMem = Marshal.AllocHGlobal(32767 * Marshal.SystemDefaultCharSize)
            Ret = GetPrivateProfileSection(SectionName, hMem, 32767, IniFilePath)
            If Ret <> 0 Then
                ' Ret excludes the final null, and subtracting one also drops the null that ends
                ' the last entry, so Split yields one element per line. Example: a=1 and b=2 come
                ' back as a=1, null, b=2, null, null with Ret 8; the 7 characters split into two
                ' elements and the result is 2.
                sSectionData = Marshal.PtrToStringAuto(hMem, Ret - 1)
                StrData = Split(sSectionData, ControlChars.NullChar)
                result = UBound(StrData) + 1
            Else
                ' A missing or empty section returns 0 and leaves StrData as the caller passed it.
                result = Ret
            End If
        Catch ex As Exception
            ' On an exception the message goes to the console and result keeps its initial 0.
            Console.WriteLine(ex.Message)

        Finally
            ' Runs on every path; if AllocHGlobal itself threw, hMem is still IntPtr.Zero, which
            ' FreeHGlobal ignores.
            Marshal.FreeHGlobal(hMem)
        End Try

        Return result
    End Function

    Public Function WriteProfileString(ByVal SectionName As String, ByVal KeyName As String, ByVal SetValue As String) As Boolean
        Dim ret As Boolean
        Dim retInt As Integer = WritePrivateProfileString(SectionName, KeyName, SetValue, IniFilePath)
        ' Kernel32 reports a failed write as zero, which maps to False; any nonzero value counts
        ' as success.
        If (retInt = 0) Then
            ret = False
        Else
            ret = True
        End If
        Return ret
    End Function

    ' The strings are marshalled ByVal: a Declare otherwise copies each one back at its length in
    ' characters, which cuts a multibyte default such as DefInputTerminalNameJpn off Windows.
    <System.Security.SuppressUnmanagedCodeSecurity()> _
    Private Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileString" (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpAppName As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpDefault As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Auto selects the ANSI or Unicode entry point, which matches the
    ''' Marshal.SystemDefaultCharSize used to size the buffer in GetProfileSection.
    ''' </summary>
    <System.Security.SuppressUnmanagedCodeSecurity()> _
    Private Declare Auto Function GetPrivateProfileInt Lib "KERNEL32" Alias "GetPrivateProfileInt" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer

    <System.Security.SuppressUnmanagedCodeSecurity()> _
    Private Declare Auto Function GetPrivateProfileSection Lib "KERNEL32.DLL" Alias "GetPrivateProfileSection" (ByVal lpAppName As String, ByVal lpReturnedString As IntPtr, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    <System.Security.SuppressUnmanagedCodeSecurity()> _
    Private Declare Auto Function WritePrivateProfileString Lib "KERNEL32" Alias "WritePrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpParameter As String, ByVal lpFileName As String) As Integer


End Class
