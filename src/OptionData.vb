''' <summary>
''' Option data class.
''' </summary>
''' <remarks>
''' Option data class.
''' </remarks>
Public Class OptionData

#Region "Option Data"
    ''' <summary>
    ''' Enum assist function use status.
    ''' </summary>
    Public Enum UseAssistStatus As Integer
        ''' <summary>not used</summary>
        NotUsed = 0
        ''' <summary>used</summary>
        Used
    End Enum

    ''' <summary>
    ''' Enum remote controllers function key assign.
    ''' </summary>
    Public Enum OutputSwitchKeyVal As Integer
        ''' <summary>not setting</summary>
        NotSetting = -1
        ''' <summary>F1</summary>
        F1 = 0
        ''' <summary>F2</summary>
        F2
        ''' <summary>F3</summary>
        F3
        ''' <summary>F4</summary>
        F4
        ''' <summary>F5</summary>
        F5
        ''' <summary>F6</summary>
        F6
        ''' <summary>F7</summary>
        F7
        ''' <summary>F8</summary>
        F8
        ''' <summary>F9</summary>
        F9
        ''' <summary>F10</summary>
        F10
        ''' <summary>F11</summary>
        F11
        ''' <summary>F12</summary>
        F12
    End Enum

    ''' <summary>
    ''' Enum step data.
    ''' 
    ''' </summary>
    ''' <remarks>
    ''' Enum step data.
    ''' </remarks>
    Public Enum ProcedureStep As Integer
        ''' <summary>procedure 1</summary>
        Step1 = 0
        ''' <summary>procedure 2</summary>
        Step2 = 1
        ''' <summary>procedure 3</summary>
        Step3 = 2
        ''' <summary>procedure 4</summary>
        Step4 = 3
        ''' <summary>procedure 5</summary>
        Step5 = 4
        ''' <summary>procedure 6</summary>
        Step6 = 5
    End Enum

    ''' <summary>
    ''' Proecedure MAX.
    ''' </summary>
    ''' <remarks>
    ''' Proecedure MAX.
    ''' </remarks>
    Public Const PROCEDURE_MAX As Integer = 5


    ''' <summary>
    ''' Local machine control No..
    ''' </summary>
    Private m_ControlNo As Integer
    ''' <summary>
    ''' Power on procedure wait time.
    ''' </summary>
    Private m_PowerOnProcTimeout As Integer
    ''' <summary>
    ''' After power on procedure wait time.
    ''' </summary>
    Private m_PowerOnAfterWait As Integer
    ''' <summary>
    ''' Power on end check polling cycle.
    ''' </summary>
    Private m_PowerOnEndCheckCycle As Integer
    ''' <summary>
    ''' Input terminal.
    ''' </summary>
    Private m_InputTerminal As Integer
    ''' <summary>
    ''' Local machine input terminal name.
    ''' </summary>
    Private m_InputTerminalName As String
    ''' <summary>
    ''' Input switch change characters procedure wait time.
    ''' </summary>
    Private m_InputSwitchChangeProcTimeout As Integer
    ''' <summary>
    ''' Input switch change characters after wait time.
    ''' </summary>
    Private m_InputSwitchChangeAfterWait As Integer
    ''' <summary>
    ''' Output terminal switch Key.
    ''' </summary>
    Private m_OutputSwitchKey As Integer
    ''' <summary>
    ''' Assist function.
    ''' </summary>
    Private m_AssistFunc As Integer
    ''' <summary>
    ''' Current language.
    ''' </summary>
    Private m_Language As LanguageCodeTable.LANGUAGE_CODE
    ''' <summary>
    ''' Procedure image file name array.
    ''' </summary>
    Private m_ImageProcedure As String() = New String(5) {}
    ''' <summary>
    ''' One terminal name per language slot, indexed 0 to 2 by the language value.
    ''' </summary>
    Private m_InputTerminalNameList As String() = New String(2) {}
    ''' <summary>
    ''' The first index is the language slot 0 to 2, and the second is the step 0 to 5, matching
    ''' ProcedureStep.
    ''' </summary>
    Private m_ImageProcedureList As String(,) = New String(2, 5) {}

    ''' <summary>
    ''' ControlNo.
    ''' </summary>
    ''' <value>set ControlNo.</value>
    ''' <returns>ControlNo.</returns>
    Public Property ControlNo() As Integer
        Get
            Return Me.m_ControlNo
        End Get
        Set(ByVal value As Integer)
            Me.m_ControlNo = value
        End Set
    End Property

    ''' <summary>
    ''' PowerOnProcTimeout.
    ''' </summary>
    ''' <value></value>
    ''' <returns>set PowerOnProcTimeout value.</returns>
    Public Property PowerOnProcTimeout() As Integer
        Get
            Return Me.m_PowerOnProcTimeout
        End Get
        Set(ByVal value As Integer)
            Me.m_PowerOnProcTimeout = value
        End Set
    End Property

    ''' <summary>
    ''' PowerOnAfterWait.
    ''' </summary>
    ''' <value></value>
    ''' <returns>set PowerOnAfterWait value.</returns>
    Public Property PowerOnAfterWait() As Integer
        Get
            Return m_PowerOnAfterWait
        End Get
        Set(ByVal value As Integer)
            m_PowerOnAfterWait = value
        End Set
    End Property

    ''' <summary>
    ''' PowerOnEndCheckCycle.
    ''' </summary>
    ''' <value></value>
    ''' <returns>set PowerOnEndCheckCycle value.</returns>
    Public Property PowerOnEndCheckCycle() As Integer
        Get
            Return Me.m_PowerOnEndCheckCycle
        End Get
        Set(ByVal value As Integer)
            Me.m_PowerOnEndCheckCycle = value
        End Set
    End Property

    ''' <summary>
    ''' InputTerminal
    ''' </summary>
    ''' <value></value>
    ''' <returns>set InputTerminal value.</returns>
    Public Property InputTerminal() As Integer
        Get
            ' ProfileSettingInit sets this to 1. A value from the profile is parsed as a Byte, so
            ' it stays within 0 to 255.
            Return Me.m_InputTerminal
        End Get
        Set(ByVal value As Integer)
            Me.m_InputTerminal = value
        End Set
    End Property

    ''' <summary>
    ''' InputTerminalName.
    ''' </summary>
    ''' <value></value>
    ''' <returns>set InputTerminalName value.</returns>
    Public Property InputTerminalName() As String
        Get
            Return Me.m_InputTerminalName
        End Get
        Set(ByVal value As String)
            Me.m_InputTerminalName = value
        End Set
    End Property

    ''' <summary>
    ''' InputTerminalNameList.
    ''' </summary>
    ''' <value></value>
    ''' <returns>set InputTerminalNameList value.</returns>
    Public Property InputTerminalNameList() As String()
        Get
            ' Returns the stored array itself, so element writes through this getter change this
            ' object; ProfileSettingInit relies on that.
            Return Me.m_InputTerminalNameList
        End Get
        Set(ByVal value As String())
            ' There is no length check here. Readers index 0 to 2, so a shorter array makes them
            ' throw.
            Me.m_InputTerminalNameList = value
        End Set
    End Property

    ''' <summary>
    ''' InputSwitchChangeProcTimeout.
    ''' </summary>
    ''' <value></value>
    ''' <returns>set InputSwitchChangeProcTimeout value.</returns>
    Public Property InputSwitchChangeProcTimeout() As Integer
        Get
            Return Me.m_InputSwitchChangeProcTimeout
        End Get
        Set(ByVal value As Integer)
            Me.m_InputSwitchChangeProcTimeout = value
        End Set
    End Property

    ''' <summary>
    ''' InputSwitchChangeAfterWait.
    ''' </summary>
    ''' <value></value>
    ''' <returns>set InputSwitchChangeAfterWait value.</returns>
    Public Property InputSwitchChangeAfterWait() As Integer
        Get
            Return Me.m_InputSwitchChangeAfterWait
        End Get
        Set(ByVal value As Integer)
            Me.m_InputSwitchChangeAfterWait = value
        End Set
    End Property

    ''' <summary>
    ''' OutputSwitchKey.
    ''' </summary>
    ''' <value></value>
    ''' <returns>set OutputSwitchKey value.</returns>
    Public Property OutputSwitchKey() As Integer
        Get
            ' Holds an OutputSwitchKeyVal value as Integer, where -1 means no key is assigned.
            Return Me.m_OutputSwitchKey
        End Get
        Set(ByVal value As Integer)
            Me.m_OutputSwitchKey = value
        End Set
    End Property

    ''' <summary>
    ''' AssistFunc.
    ''' </summary>
    ''' <value></value>
    ''' <returns>set AssistFunc value.</returns>
    Public Property AssistFunc() As Integer
        Get
            ' Holds a UseAssistStatus value as Integer.
            Return Me.m_AssistFunc
        End Get
        Set(ByVal value As Integer)
            Me.m_AssistFunc = value
        End Set
    End Property

    ''' <summary>
    ''' CurrentLanguage.
    ''' </summary>
    ''' <value>get CurrentLanguage.</value>
    ''' <returns>CurrentLanguage</returns>
    Public Property CurrentLanguage() As LanguageCodeTable.LANGUAGE_CODE
        Get
            ' Until set, this is the LANGUAGE_CODE with value 0. It is also used as an index into
            ' the three-slot name list, so it must stay within 0 to 2.
            CurrentLanguage = Me.m_Language
        End Get
        Set(ByVal value As LanguageCodeTable.LANGUAGE_CODE)
            Me.m_Language = value
        End Set
    End Property

    ''' <summary>
    ''' ImageProcedure.
    ''' </summary>
    ''' <value>set ImageProcedure value.</value>
    ''' <returns>ImageProcedure value.</returns>
    Public Property ImageProcedure() As String()
        Get
            ' Six entries indexed by ProcedureStep. PROCEDURE_MAX (5) is the last index, not the
            ' count.
            Return Me.m_ImageProcedure
        End Get
        Set(ByVal value As String())
            Me.m_ImageProcedure = value
        End Set
    End Property

    ''' <summary>
    ''' ImageProcedure.
    ''' </summary>
    ''' <value>set ImageProcedureList value.</value>
    ''' <returns>ImageProcedureList value.</returns>
    Public Property ImageProcedureList() As String(,)
        Get
            ' Like the other array properties, this returns the stored array, so element writes
            ' change this object.
            Return Me.m_ImageProcedureList
        End Get
        Set(ByVal value As String(,))
            Me.m_ImageProcedureList = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    Sub New()
    End Sub

End Class
