' Loads CaltetixPjCtlIf.dll through LateBinding when an instance is created and keeps one typed
' delegate for each of its eleven exports, so callers can use the native functions as ordinary
' instance methods. Each call goes straight from a public method into its delegate. Nothing is
' checked or converted on the way, and ByRef arguments come back holding whatever the native code
' wrote. The delegates point into the module that dllBind keeps loaded, so every call must come
' before Dispose, which frees that module. The class keeps no device state of its own; every DevId
' comes from the caller.
Imports System.ComponentModel

''' <summary>
''' Wraps the exports of CaltetixPjCtlIf.dll, binding each one to a delegate once in the constructor.
''' Every public method forwards to its delegate and returns the DLL's result unchanged.
''' </summary>
Public Class CaltetixPjCtlIf
    Implements IDisposable



#Region "DLL interface API definition"

    'System.Int32 DdcCiGetList(ref System.Int32 FoundNum);
    Private Delegate Function DdcCiGetListDelegate(ByRef FoundNum As Integer) As Integer
    ''' <summary>
    ''' A Func field stays Nothing when GetDelegate finds no export of that name, and calling its
    ''' wrapper then throws NullReferenceException.
    ''' </summary>
    Private FuncDdcCiGetList As DdcCiGetListDelegate

    'System.Int32 PJCommDevOpen(System.Int32 Device, ref System.Byte Name, ref System.Byte NumStr, System.Int32 Blocking);
    Private Delegate Function PJCommDevOpenDelegate(ByVal Device As Integer, ByRef Name As Byte, ByRef NumStr As Byte, ByVal Blocking As Integer) As Integer
    ''' <summary>
    ''' Name and NumStr are ByRef Byte, so the native function receives the address of the byte
    ''' passed in, not its value.
    ''' </summary>
    Private FuncPJCommDevOpen As PJCommDevOpenDelegate

    'System.Int32 PJGetStatus(System.Int32 DevId, ref System.Int32 StsPower, ref System.Int32 StsSignal, ref System.Int32 StsPicmute, ref System.Int32 StsSndMute, ref System.Int32 StsOsdMute);
    Private Delegate Function PJGetStatusDelegate(ByVal DevId As Integer, ByRef StsPower As Integer, ByRef StsSignal As Integer, ByRef StsPicmute As Integer, ByRef StsSndMute As Integer, ByRef StsOsdMute As Integer) As Integer
    Private FuncPJGetStatus As PJGetStatusDelegate

    'System.Int32 PJSetPower(System.Int32 DevId, System.Int32 Status);
    Private Delegate Function PJSetPowerDelegate(ByVal DevId As Integer, ByVal Status As Integer) As Integer
    Private FuncPJSetPower As PJSetPowerDelegate

    'System.Int32 PJSetInput(System.Int32 DevId, System.Int32 Signal);
    Private Delegate Function PJSetInputDelegate(ByVal DevId As Integer, ByVal Signal As Integer) As Integer
    Private FuncPJSetInput As PJSetInputDelegate

    'System.Int32 PJGetRunningStatus(System.Int32 DevId, ref System.Int32 StsRunning, ref System.Int32 StsInput, ref System.Int32 StsConnect, ref System.Int32 StsExtMode);
    Private Delegate Function PJGetRunningStatusDelegate(ByVal DevId As Integer, ByRef StsRunning As Integer, ByRef StsInput As Integer, ByRef StsConnect As Integer, ByRef StsExtMode As Integer) As Integer
    Private FuncPJGetRunningStatus As PJGetRunningStatusDelegate

    'System.Int32 PJAnyCommand(System.Int32 DevId, ref System.Byte cmd, System.Int32 CmdLen, ref System.Byte RecvData, ref System.Int32 RecvLen);
    Private Delegate Function PJAnyCommandDelegate(ByVal DevId As Integer, ByRef cmd As Byte, ByVal CmdLen As Integer, ByRef RecvData As Byte, ByRef RecvLen As Integer) As Integer
    ''' <summary>
    ''' cmd and RecvData are passed as addresses, like Name in PJCommDevOpen. RecvLen is ByRef, so
    ''' the native side can both read it and write it back.
    ''' </summary>
    Private FuncPJAnyCommand As PJAnyCommandDelegate

    'System.Int32 PJCommDevGetLastError(System.Int32 DevId);
    Private Delegate Function PJCommDevGetLastErrorDelegate(ByVal DevId As Integer) As Integer
    Private FuncPJCommDevGetLastError As PJCommDevGetLastErrorDelegate

    'System.Int32 PJCommDevClose(System.Int32 DevId);
    Private Delegate Function PJCommDevCloseDelegate(ByVal DevId As Integer) As Integer
    Private FuncPJCommDevClose As PJCommDevCloseDelegate

    'System.Int32 PJSetPictureMute(System.Int32 DevId, System.Int32 Status);
    Private Delegate Function PJSetPictureMuteDelegate(ByVal DevId As Integer, ByVal Status As Integer) As Integer
    Private FuncPJSetPictureMute As PJSetPictureMuteDelegate

    'System.Int32 PJGetErrorStatus(System.Int32 DevId, ref System.Byte PjError);
    Private Delegate Function PJGetErrorStatusDelegate(ByVal DevId As Integer, ByRef PjError As Byte) As Integer
    Private FuncPJGetErrorStatus As PJGetErrorStatusDelegate

#End Region


    ''' <summary>
    ''' Owns the loaded module; every Func delegate below refers to code inside it and is usable
    ''' only while it stays loaded.
    ''' </summary>
    Private dllBind As LateBinding = Nothing
    Private component As System.ComponentModel.Component
    ''' <summary>
    ''' Checked by Dispose(Boolean) so that a second Dispose does not dispose dllBind again.
    ''' </summary>
    Private disposed As Boolean = False


    Public Sub New()
        ' LateBinding throws DllNotFoundException when the DLL cannot be loaded, so a failed load
        ' ends construction with that exception and no Func field is assigned.
        dllBind = New LateBinding("CaltetixPjCtlIf.dll")

        If Not (dllBind Is Nothing) Then

            ' GetProcAddress matches these export names exactly. CType turns the System.Delegate
            ' result back into the typed delegate and passes a Nothing result through unchanged.
            FuncDdcCiGetList = CType(Me.dllBind.GetDelegate("DdcCiGetList", GetType(DdcCiGetListDelegate)), DdcCiGetListDelegate)
            FuncPJCommDevOpen = CType(Me.dllBind.GetDelegate("PJCommDevOpen", GetType(PJCommDevOpenDelegate)), PJCommDevOpenDelegate)
            FuncPJGetStatus = CType(Me.dllBind.GetDelegate("PJGetStatus", GetType(PJGetStatusDelegate)), PJGetStatusDelegate)
            FuncPJSetPower = CType(Me.dllBind.GetDelegate("PJSetPower", GetType(PJSetPowerDelegate)), PJSetPowerDelegate)
            FuncPJSetInput = CType(Me.dllBind.GetDelegate("PJSetInput", GetType(PJSetInputDelegate)), PJSetInputDelegate)
            FuncPJGetRunningStatus = CType(Me.dllBind.GetDelegate("PJGetRunningStatus", GetType(PJGetRunningStatusDelegate)), PJGetRunningStatusDelegate)
            FuncPJAnyCommand = CType(Me.dllBind.GetDelegate("PJAnyCommand", GetType(PJAnyCommandDelegate)), PJAnyCommandDelegate)
            FuncPJCommDevGetLastError = CType(Me.dllBind.GetDelegate("PJCommDevGetLastError", GetType(PJCommDevGetLastErrorDelegate)), PJCommDevGetLastErrorDelegate)
            FuncPJCommDevClose = CType(Me.dllBind.GetDelegate("PJCommDevClose", GetType(PJCommDevCloseDelegate)), PJCommDevCloseDelegate)
            FuncPJSetPictureMute = CType(Me.dllBind.GetDelegate("PJSetPictureMute", GetType(PJSetPictureMuteDelegate)), PJSetPictureMuteDelegate)
            FuncPJGetErrorStatus = CType(Me.dllBind.GetDelegate("PJGetErrorStatus", GetType(PJGetErrorStatusDelegate)), PJGetErrorStatusDelegate)
        End If

    End Sub


    ''' <summary>
    ''' Dispose(True) releases the component and the library, then SuppressFinalize tells the GC
    ''' that this object needs no finalization.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' disposing is True only when called from the public Dispose. The component is disposed only
    ''' in that case, while the library is released on either path.
    ''' </summary>
    Private Sub Dispose(ByVal disposing As Boolean)
        If Not (Me.disposed) Then
            If (disposing) Then
                If Not (component) Is Nothing Then
                    component.Dispose()
                End If
            End If

            ' From here on the Func delegates refer to an unloaded module.
            If Not (dllBind Is Nothing) Then
                dllBind.Dispose()
            End If
        End If

        ' Set even when it is already True, so repeated calls do nothing further.
        Me.disposed = True
    End Sub


#Region "DLL interface API implement"

    ''' <summary>
    ''' FoundNum is ByRef, so the value the DLL writes reaches the caller's variable; the DLL's
    ''' return value is passed back untouched.
    ''' </summary>
    Public Function DdcCiGetList(ByRef FoundNum As Integer) As Integer
        Return FuncDdcCiGetList(FoundNum)
    End Function

    Public Function PJCommDevOpen(ByVal Device As Integer, ByRef Name As Byte, ByRef NumStr As Byte, ByVal Blocking As Integer) As Integer
        Return FuncPJCommDevOpen(Device, Name, NumStr, Blocking)
    End Function

    ''' <summary>
    ''' The five status values are written by the DLL through their ByRef parameters and are not
    ''' interpreted here.
    ''' </summary>
    Public Function PJGetStatus(ByVal DevId As Integer, ByRef StsPower As Integer, ByRef StsSignal As Integer, ByRef StsPicmute As Integer, ByRef StsSndMute As Integer, ByRef StsOsdMute As Integer) As Integer
        Return FuncPJGetStatus(DevId, StsPower, StsSignal, StsPicmute, StsSndMute, StsOsdMute)
    End Function

    Public Function PJSetPower(ByVal DevId As Integer, ByVal Status As Integer) As Integer
        Return FuncPJSetPower(DevId, Status)
    End Function

    Public Function PJSetInput(ByVal DevId As Integer, ByVal Signal As Integer) As Integer
        Return FuncPJSetInput(DevId, Signal)
    End Function

    Public Function PJGetRunningStatus(ByVal DevId As Integer, ByRef StsRunning As Integer, ByRef StsInput As Integer, ByRef StsConnect As Integer, ByRef StsExtMode As Integer) As Integer
        Return FuncPJGetRunningStatus(DevId, StsRunning, StsInput, StsConnect, StsExtMode)
    End Function

    ''' <summary>
    ''' Cmd and RecvData are single ByRef bytes. To pass CmdLen bytes, or to receive RecvLen bytes,
    ''' the caller passes the first element of a buffer of that size.
    ''' </summary>
    Public Function PJAnyCommand(ByVal DevId As Integer, ByRef Cmd As Byte, ByVal CmdLen As Integer, ByRef RecvData As Byte, ByRef RecvLen As Integer) As Integer
        Return FuncPJAnyCommand(DevId, Cmd, CmdLen, RecvData, RecvLen)
    End Function

    ''' <summary>
    ''' DevId is ByRef here but ByVal in the delegate, so this call never changes the caller's
    ''' variable.
    ''' </summary>
    Public Function PJCommDevGetLastError(ByRef DevId As Integer) As Integer
        Return FuncPJCommDevGetLastError(DevId)
    End Function

    ''' <summary>
    ''' As in PJCommDevGetLastError, the ByRef DevId reaches the DLL by value.
    ''' </summary>
    Public Function PJCommDevClose(ByRef DevId As Integer) As Integer
        Return FuncPJCommDevClose(DevId)
    End Function

    Public Function PJSetPictureMute(ByVal DevId As Integer, ByVal Status As Integer) As Integer
        Return FuncPJSetPictureMute(DevId, Status)
    End Function

    Public Function PJGetErrorStatus(ByVal DevId As Integer, ByRef PjError As Byte) As Integer
        Return FuncPJGetErrorStatus(DevId, PjError)
    End Function

#End Region

End Class
