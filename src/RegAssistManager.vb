Option Strict On
Option Explicit On

Imports Microsoft.Win32

''' <summary>
''' Keeps the wizard's own settings in the current user's registry: the wizard's last position and
''' the assist function's use status. A value that was never saved leaves the caller's variable as
''' it was.
''' </summary>
Public Class RegAssistManager
    Private Const REGKEYNAME As String = "Software\CALTETIX Projector User Supportware\VirtualRemoteToolAssist"

    Private Const ValueNameLastPositionX As String = "LastPositionX"
    Private Const ValueNameLastPositionY As String = "LastPositionY"
    Private Const ValueNameAssistFunc As String = "AssistFunc"

    ''' <summary>
    ''' x and y stay unchanged when no position was saved.
    ''' </summary>
    Public Sub GetLastPosition(ByRef x As Integer, ByRef y As Integer)
        GetValue(ValueNameLastPositionX, x)
        GetValue(ValueNameLastPositionY, y)
    End Sub

    Public Sub SetLastPosition(ByVal x As Integer, ByVal y As Integer)
        SetValue(ValueNameLastPositionX, x)
        SetValue(ValueNameLastPositionY, y)
    End Sub

    ''' <summary>
    ''' AssistFunc holds an OptionData.UseAssistStatus value; it stays unchanged when none was saved.
    ''' </summary>
    Public Sub GetAssistFunc(ByRef AssistFunc As Integer)
        GetValue(ValueNameAssistFunc, AssistFunc)
    End Sub

    Public Sub SetAssistFunc(ByVal AssistFunc As Integer)
        SetValue(ValueNameAssistFunc, AssistFunc)
    End Sub

    Private Sub GetValue(ByVal ValueName As String, ByRef Value As Integer)
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(REGKEYNAME)
            If key IsNot Nothing AndAlso key.GetValue(ValueName) IsNot Nothing Then
                Value = CInt(key.GetValue(ValueName))
            End If
        End Using
    End Sub

    Private Sub SetValue(ByVal ValueName As String, ByVal Value As Integer)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(REGKEYNAME)
            key.SetValue(ValueName, Value, RegistryValueKind.DWord)
        End Using
    End Sub

End Class
