' Tells whether the current Windows user is an administrator in two ways. IsAdministrator asks the
' process token through WindowsPrincipal. IsAdministratorGroup lists the user's local groups
' through Netapi32 and looks for one named "Administrators". That path calls
' NetUserGetLocalGroups, walks the unmanaged array of name entries it returns, copies each name
' into a managed array and then frees the buffer with NetApiBufferFree.
Option Explicit On
Imports System.Security.Principal
Imports System.Runtime.InteropServices

Public Class AdminVerification
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Private Structure LOCALGROUP_USERS_INFO_0
        ''' <summary>
        ''' One level 0 entry is a single pointer to a Unicode group name, which the marshaller
        ''' copies into a managed String.
        ''' </summary>
        Dim strGroupname As String
    End Structure

    Private Enum NET_API_STATUS
        NERR_Success = 0
        ERROR_MORE_DATA = 234
        ERROR_ACCESS_DENIED = 5
        NERR_UserNotFound = 2221
        NERR_InvalidComputer = 2351
        RPC_S_SERVER_UNAVAILABLE = 1722
    End Enum

    Private Const LG_INCLUDE_INDIRECT As Integer = 1
    Private Const MAX_PREFERRED_LENGTH As Integer = -1

    <DllImport("Netapi32.dll", CharSet:=CharSet.Unicode)> _
    Private Overloads Shared Function NetUserGetLocalGroups( _
        ByVal ServerName As String, _
        ByVal username As String, _
        ByVal level As Integer, _
        ByVal flag As Integer, _
        ByRef bufptr As IntPtr, _
        ByVal prefmaxlen As Integer, _
        ByRef entriesread As Integer, _
        ByRef totalentries As Integer _
      ) As Integer
    End Function

    <DllImport("Netapi32.dll")> _
    Private Shared Function NetApiBufferFree(ByVal Buffer As IntPtr) As Integer
    End Function

    Public Overloads Function IsAdministrator() As Boolean
        Dim p As WindowsPrincipal = New WindowsPrincipal(WindowsIdentity.GetCurrent)
        ' The answer reflects the token this process runs with, so it can differ from the group
        ' membership that IsAdministratorGroup reads.
        Return p.IsInRole(WindowsBuiltInRole.Administrator)
    End Function

    Public Function IsAdministratorGroup() As Boolean
        Dim bIsAdminGroup As Boolean = False
        Dim strUsers As String = Environment.UserName
        Dim strLocalGroupUsers(-1) As String
        Dim nGroupCount As Integer = 0
        Dim nGroupIndex As Integer
        ' If the call fails, nGroupCount stays 0, so the loop does not run and the method returns
        ' False.
        Me.UserGetLocalGroups(strUsers, nGroupCount, strLocalGroupUsers)
        For nGroupIndex = 0 To nGroupCount - 1
            ' Plain = compares case-sensitively under the default Option Compare Binary, so only
            ' the exact text "Administrators" matches.
            If strLocalGroupUsers(nGroupIndex) = "Administrators" Then
                bIsAdminGroup = True
                Exit For
            End If
        Next nGroupIndex
        Return bIsAdminGroup
    End Function

    Private Function UserGetLocalGroups(ByVal strUserName As String, ByRef GroupCount As Integer, ByRef LocalGroupUsers() As String) As Integer

        Dim pBuf As IntPtr
        Dim entriesRead As Integer
        Dim total As Integer

        Dim i As Integer
        Dim groupInfos(-1) As LOCALGROUP_USERS_INFO_0

        ' Keeps the start of the API buffer, because pBuf moves entry by entry and
        ' NetApiBufferFree needs the original address.
        Dim pFirst As IntPtr

        Dim RetVal As Integer

        ' Nothing as the server name queries the local computer, level 0 selects
        ' LOCALGROUP_USERS_INFO_0, and flags 0 leaves out membership gained only through a global
        ' group.
        RetVal = NetUserGetLocalGroups(Nothing, _
                                    strUserName, _
                                    0, _
                                    0, _
                                    pBuf, _
                                    MAX_PREFERRED_LENGTH, _
                                    entriesRead, _
                                    total)

        ' ERROR_MORE_DATA still delivers entriesRead usable entries, so both statuses take the
        ' copy path.
        If RetVal = NET_API_STATUS.NERR_Success OrElse _
            RetVal = NET_API_STATUS.ERROR_MORE_DATA Then
            'データを取得できた場合の処理
            pFirst = pBuf

            ReDim groupInfos(entriesRead)
            ' ReDim takes an upper bound, so the array holds entriesRead + 1 slots. GroupCount
            ' tells how many of them are filled.
            ReDim Preserve LocalGroupUsers(entriesRead)
            GroupCount = 0

            For i = 0 To entriesRead - 1
                If pBuf = IntPtr.Zero Then
                    Exit For
                End If
                groupInfos(i) = CType(Marshal.PtrToStructure(pBuf, _
                                GetType(LOCALGROUP_USERS_INFO_0)), _
                                LOCALGROUP_USERS_INFO_0)
                ' Entries lie back to back, so each step moves one struct size. With 8-byte
                ' pointers, entry 2 starts 16 bytes past the buffer start. ToInt64 keeps the sum
                ' from overflowing on 64-bit.
                pBuf = New IntPtr(pBuf.ToInt64 + _
                    Marshal.SizeOf(GetType(LOCALGROUP_USERS_INFO_0)))
                '配列にグループ名を格納
                LocalGroupUsers(i) = groupInfos(i).strGroupname
                GroupCount = GroupCount + 1
            Next i
            ' The names were copied out above, so the buffer that the API allocated is freed.
            NetApiBufferFree(pFirst)
        End If

        Return RetVal

    End Function

End Class
