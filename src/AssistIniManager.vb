' Loads the assistant's tuning parameters from an INI file under the machine-wide common
' application data folder and exposes them as read/write properties. The constructor builds the
' file path, hands it to IniFileAccess and loads every value at once, so an instance is populated
' as soon as it exists. A key that is missing falls back to its Def constant. Setting a property
' changes only memory, except through SaveOutputSwitchKey, which is the one value written back to
' the file.
Option Strict On
Option Explicit On


Public Class AssistIniManager
    ''' <summary>
    ''' Starts with a backslash because New appends it straight to the folder path with no
    ''' separator; IniFileAccess then adds the backslash before PROFILENAME.
    ''' </summary>
    Private Const FILEPATHHOME As String = "\CALTETIX Projector User Supportware\VirtualRemoteTool"
    Private Const PROFILENAME As String = "VirtualRemoteToolAssist.ini"
    ''' <summary>
    ''' Every key below is read from and written to this one section.
    ''' </summary>
    Private Const SECTIONNAME As String = "Parameter"

    Private Const KeyNameControlNo As String = "ControlNo"
    Private Const KeyNamePowerOnProcTimeout As String = "PowerOnProcTimeout"
    Private Const KeyNamePowerOnEndCheckCycle As String = "PowerOnEndCheckCycle"
    Private Const KeyNameInpSwChgProcTimeout As String = "InputSwitchChangeProcTimeout"
    Private Const KeyNamePowerOnAfterWait As String = "PowerOnAfterWait"
    Private Const KeyNameInpSwChgAfterWait As String = "InputSwitchChangeAfterWait"
    Private Const KeyNameInpTerm As String = "InputTerminal"
    Private Const KeyNameInpTermNameEng As String = "InputTerminalNameEng"
    Private Const KeyNameInpTermNameJpn As String = "InputTerminalNameJpn"
    Private Const KeyNameOutputSwitchKey As String = "OutputSwitchKey"


    ''' <summary>
    ''' Fallbacks used when a key is absent, and for the integer keys also when the stored value
    ''' reads as 0, since GetProfileInt maps a 0 result to the default; for example
    ''' PowerOnProcTimeout=0 in the file yields 180.
    ''' </summary>
    Private Const DefControlNo As Int32 = 1
    Private Const DefPowerOnProcTimeout As Int32 = 180
    Private Const DefPowerOnEndCheckCycle As Int32 = 2
    Private Const DefInputSwitchChangeProcTimeout As Int32 = 5
    Private Const DefPowerOnAfterWait As Int32 = 10
    Private Const DefInputSwitchChangeAfterWait As Int32 = 4
    Private Const DefInputTerminal As Int32 = 1
    Private Const DefInputTerminalNameEng As String = "COMPUTER1"
    Private Const DefInputTerminalNameJpn As String = "コンピュータ１"
    Private Const DefOutputSwitchKey As Int32 = 2


    ''' <summary>
    ''' Created in New before the first load; every read and write below goes through it via
    ''' IniAccess.
    ''' </summary>
    Private m_Ini As IniFileAccess = Nothing

    Private m_ControlNo As Int32
    Private m_PowerOnProcTimeout As Int32
    Private m_PowerOnEndCheckCycle As Int32
    Private m_InputSwitchChangeProcTimeout As Int32
    Private m_PowerOnAfterWait As Int32
    Private m_InputSwitchChangeAfterWait As Int32
    Private m_InputTerminal As Int32
    Private m_InpTermNameEng As String
    Private m_InpTermNameJpn As String

    Private m_OutputSwitchKey As Int32

    Private ReadOnly Property IniAccess() As IniFileAccess
        Get
            Return m_Ini
        End Get
    End Property

    ''' <summary>
    ''' The setters change only the in-memory value; the next LoadAssistParameter call replaces it
    ''' with whatever the file holds.
    ''' </summary>
    Public Property ControlNo() As Integer
        Get
            Return m_ControlNo
        End Get
        Set(ByVal Value As Integer)
            m_ControlNo = Value
        End Set
    End Property

    Public Property PowerOnProcTimeout() As Integer
        Get
            Return m_PowerOnProcTimeout
        End Get
        Set(ByVal Value As Integer)
            m_PowerOnProcTimeout = Value
        End Set
    End Property

    Public Property PowerOnEndCheckCycle() As Integer
        Get
            Return m_PowerOnEndCheckCycle
        End Get
        Set(ByVal Value As Integer)
            m_PowerOnEndCheckCycle = Value
        End Set
    End Property

    Public Property InputSwitchChangeProcTimeout() As Integer
        Get
            Return m_InputSwitchChangeProcTimeout
        End Get
        Set(ByVal Value As Integer)
            m_InputSwitchChangeProcTimeout = Value
        End Set
    End Property

    Public Property PowerOnAfterWait() As Integer
        Get
            Return m_PowerOnAfterWait
        End Get
        Set(ByVal Value As Integer)
            m_PowerOnAfterWait = Value
        End Set
    End Property

    Public Property InputSwitchChangeAfterWait() As Integer
        Get
            Return m_InputSwitchChangeAfterWait
        End Get
        Set(ByVal Value As Integer)
            m_InputSwitchChangeAfterWait = Value
        End Set
    End Property

    Public Property InputTerminal() As Integer
        Get
            Return m_InputTerminal
        End Get
        Set(ByVal Value As Integer)
            m_InputTerminal = Value
        End Set
    End Property

    Public Property InpTermNameEng() As String
        Get
            Return m_InpTermNameEng
        End Get
        Set(ByVal Value As String)
            m_InpTermNameEng = Value
        End Set
    End Property

    Public Property InpTermNameJpn() As String
        Get
            Return m_InpTermNameJpn
        End Get
        Set(ByVal Value As String)
            m_InpTermNameJpn = Value
        End Set
    End Property

    Public Property OutputSwitchKey() As Integer
        Get
            Return m_OutputSwitchKey
        End Get
        Set(ByVal Value As Integer)
            m_OutputSwitchKey = Value
        End Set
    End Property

    Public Sub New()
        Dim sPath As String
        Dim CommonAppDataPath As String = _
            Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        Console.WriteLine("CommonApplicationDataPath: {0}", CommonAppDataPath)
        ' Example: with a common data folder of C:\ProgramData, the file opened is C:\ProgramData
        ' followed by FILEPATHHOME, a backslash and PROFILENAME.
        sPath = CommonAppDataPath + FILEPATHHOME
        m_Ini = New IniFileAccess(sPath, PROFILENAME)
        ' Runs last so that m_Ini is already set; if the file or its keys are absent, the object
        ' leaves the constructor holding the defaults.
        LoadAssistParameter()
    End Sub

    ''' <summary>
    ''' Re-reads all ten values from the file, so calling it again discards any property change that
    ''' was not saved.
    ''' </summary>
    Public Sub LoadAssistParameter()
        ControlNo = IniAccess.GetProfileInt(SECTIONNAME, KeyNameControlNo, DefControlNo)
        PowerOnProcTimeout = IniAccess.GetProfileInt(SECTIONNAME, KeyNamePowerOnProcTimeout, DefPowerOnProcTimeout)
        PowerOnEndCheckCycle = IniAccess.GetProfileInt(SECTIONNAME, KeyNamePowerOnEndCheckCycle, DefPowerOnEndCheckCycle)
        InputSwitchChangeProcTimeout = IniAccess.GetProfileInt(SECTIONNAME, KeyNameInpSwChgProcTimeout, DefInputSwitchChangeProcTimeout)

        PowerOnAfterWait = IniAccess.GetProfileInt(SECTIONNAME, KeyNamePowerOnAfterWait, DefPowerOnAfterWait)
        InputSwitchChangeAfterWait = IniAccess.GetProfileInt(SECTIONNAME, KeyNameInpSwChgAfterWait, DefInputSwitchChangeAfterWait)

        InputTerminal = IniAccess.GetProfileInt(SECTIONNAME, KeyNameInpTerm, DefInputTerminal)
        ' The string keys fall back only when the key is absent; a key present with an empty value
        ' stays empty rather than taking the default.
        InpTermNameEng = IniAccess.GetProfileString(SECTIONNAME, KeyNameInpTermNameEng, DefInputTerminalNameEng)
        InpTermNameJpn = IniAccess.GetProfileString(SECTIONNAME, KeyNameInpTermNameJpn, DefInputTerminalNameJpn)


        OutputSwitchKey = IniAccess.GetProfileInt(SECTIONNAME, KeyNameOutputSwitchKey, DefOutputSwitchKey)
    End Sub

    ''' <summary>
    ''' Updates the property before writing, so memory holds NewValue even if the write fails, and
    ''' the result is then False. NewValue 0 is written as "0" but reads back as DefOutputSwitchKey
    ''' (2) on the next load.
    ''' </summary>
    Public Function SaveOutputSwitchKey(ByVal NewValue As Integer) As Boolean
        OutputSwitchKey = NewValue
        Return IniAccess.WriteProfileString(SECTIONNAME, KeyNameOutputSwitchKey, OutputSwitchKey.ToString)
    End Function

End Class
