Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

Friend Module EnumMonitors
	<System.Security.SuppressUnmanagedCodeSecurity()> _
	Public Declare Function GetMonitorInfo Lib "user32.dll" Alias "GetMonitorInfoA" (ByVal hMonitor As Integer, ByRef lpmi As MONITORINFOEX) As Integer
	Public Declare Function MonitorFromRect Lib "User32.dll" (ByRef lprc As monRECT, ByVal dwFlags As Integer) As Integer
	Public Declare Function MonitorFromWindow Lib "user32.dll" (ByVal hwnd As Integer, ByVal dwFlags As Integer) As Integer

	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' These constants are defined on header files Winuser.h and
	' are used to specify the way the monito nearest to a poit or
	' handle is returned when the monitor is not passed
	'<summary>
	' If the monitor is not found, the function returns NULL.
	' Note that the default value in Winuser.h is zero .
	'</summary>
	Public Const MONITOR_DEFAULTTONULL As Short = 0
	'<summary>
	' If the monitor is not found, the function returns a handle to the primary display monitor.
	'</summary>
	Public Const MONITOR_DEFAULTTOPRIMARY As Short = 1
	'<summary>
	' If the monitor is not found, the function returns a handle to the display monitor
	' that is nearest to the poit.
	'</summary>
	Public Const MONITOR_DEFAULTTONEAREST As Short = 2
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

	Public Structure POINTAPI
		Dim X As Integer
		Dim Y As Integer
	End Structure

	''' <summary>
	''' The field order Left, Top, Right, Bottom matches the Win32 RECT layout and must stay as it
	''' is.
	''' </summary>
	Public Structure monRECT
		Dim Left_Renamed As Integer
		Dim Top As Integer
		Dim Right_Renamed As Integer
		Dim Bottom As Integer
	End Structure

	Public Const CCHDEVICENAME As Short = 31
	Public Const MONITORINFOF_PRIMARY As Short = 1

	<StructLayout(LayoutKind.Sequential)> _
	Public Structure MONITORINFOEX
		Dim cbSize As Integer
		Dim rcMonitor As monRECT
		Dim rcWork As monRECT
		Dim dwFlags As Integer
		<VBFixedString(31), _
		MarshalAs(UnmanagedType.ByValArray, SizeConst:=CCHDEVICENAME)> Public szDevice() As Char
	End Structure

	''' <summary>
	''' Returns the monitor handle for the window. udtMonInf is filled only when that handle is
	''' nonzero. A zero handle occurs only with MONITOR_DEFAULTTONULL.
	''' </summary>
	Function GetDisplayMonitorInfo(ByRef hwnd As Integer, ByRef udtMonInf As MONITORINFOEX, _
												   Optional ByRef dwFlags As Integer = MONITOR_DEFAULTTOPRIMARY) As Integer
		Dim retval As Integer

		retval = MonitorFromWindow(hwnd, dwFlags)
		If retval <> 0 Then
			' GetMonitorInfo reads cbSize to tell which structure it was given. 72 is the ANSI
			' extended form: 4 + 16 + 16 + 4 bytes plus a 32-byte device name.
			udtMonInf.cbSize = 72
			GetMonitorInfo(retval, udtMonInf)
		End If
		GetDisplayMonitorInfo = retval
	End Function

	''' <summary>
	''' Works the same as GetDisplayMonitorInfo, but by rectangle. With the default flag, a
	''' rectangle outside every monitor yields the primary monitor.
	''' </summary>
	Function GetDisplayMonitorInfoFromRect(ByRef rcWork As monRECT, ByRef udtMonInf As MONITORINFOEX, _
		 Optional ByRef dwFlags As Integer = MONITOR_DEFAULTTOPRIMARY) As Integer
		Dim retval As Integer

		retval = MonitorFromRect(rcWork, dwFlags)
		If retval <> 0 Then
			udtMonInf.cbSize = 72
			GetMonitorInfo(retval, udtMonInf)
		End If
		GetDisplayMonitorInfoFromRect = retval
	End Function


End Module
