' Loads a native library by file name when constructed and hands out delegates for its exports,
' looked up by name. Every delegate it produces depends on the one module handle. Dispose releases
' that handle, after which those delegates must not be called.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Component that performs late binding to DLL functions.
''' </summary>
Public Class LateBinding
    Implements IDisposable

    Private Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibrary" _
        (ByVal lpLibFileName As String) As IntPtr

    Private Declare Function FreeLibrary Lib "kernel32" Alias "FreeLibrary" _
        (ByVal hLibModule As IntPtr) As Integer

    Private Declare Function GetProcAddress Lib "kernel32" Alias "GetProcAddress" _
        (ByVal hModule As IntPtr, _
        ByVal lpProcName As String) As IntPtr

    Dim hLib As IntPtr
    Dim component As System.ComponentModel.Component
    Dim disposed As Boolean = False

    Public Sub New(ByVal filename As String)
        ' LoadLibrary returns IntPtr.Zero on failure, and that becomes a DllNotFoundException
        ' carrying the file name.
        hLib = LoadLibrary(filename)
        If hLib = IntPtr.Zero Then
            Throw New DllNotFoundException(filename)
        End If
    End Sub

    Public Function GetDelegate(ByVal procName As String, _
        ByVal delegateType As Type) As System.Delegate
        Dim procAddress As IntPtr = GetProcAddress(hLib, procName)

        ' A missing export yields Nothing rather than an exception, so callers must check the
        ' result.
        If (procAddress <> IntPtr.Zero) Then
            Return Marshal.GetDelegateForFunctionPointer(procAddress, _
                delegateType)
        Else
            Return Nothing
        End If

    End Function

#Region "Disposing of the object."

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub Dispose(ByVal disposing As Boolean)
        If Not (Me.disposed) Then
            If (disposing) Then
                If Not (component) Is Nothing Then
                    component.Dispose()
                End If
            End If

            ' FreeLibrary runs at most once, because disposed is checked first.
            If hLib <> IntPtr.Zero Then
                FreeLibrary(hLib)
            End If
        End If

        Me.disposed = True
    End Sub

#End Region

End Class
