' Event-argument types passed between the step runner and the wizard. One names which step to run
' and whether it runs in the background, one carries that step's outcome and error codes, and one
' names the user's wizard action. Each value sits in a field behind a property, and the public
' fields reach the same storage directly.
Option Explicit On

#Region "StepNo"
''' <summary>
''' The ProgId gives this class a name under which COM clients can create it.
''' </summary>
<System.Runtime.InteropServices.ProgId( _
"ExecuteStepEventArgs_NET.ExecuteStepEventArgs")> _
Public NotInheritable Class ExecuteStepEventArgs
    Inherits EventArgs

    Public Enum ExecuteStep
        ''' <summary>
        ''' AppStart is -1, so Step1 through Step6 take the values 0 through 5.
        ''' </summary>
        AppStart = -1
        Step1
        Step2
        Step3
        Step4
        Step5
        Step6
    End Enum

    Public m_Background As Boolean
    Public m_StepNo As ExecuteStep

    Public Property Background() As Boolean
        Get
            Background = m_Background
        End Get
        Set(ByVal value As Boolean)
            m_Background = value
        End Set
    End Property

    Public Property StepNo() As ExecuteStep
        Get
            StepNo = m_StepNo
        End Get
        Set(ByVal value As ExecuteStep)
            m_StepNo = value
        End Set
    End Property

    ''' <summary>
    ''' With no arguments, Step1 runs in the background.
    ''' </summary>
    Public Sub New()
        Background = True
        Me.StepNo = ExecuteStep.Step1
    End Sub

    Public Sub New(ByVal OnlyConditionCheck As Boolean, _
                        ByVal ExcStepNo As ExecuteStep)
        ' The OnlyConditionCheck argument is what fills Background.
        Background = OnlyConditionCheck
        Me.StepNo = ExcStepNo
    End Sub
End Class
<System.Runtime.InteropServices.ProgId( _
"ExecuteStepResultArgs_NET.ExecuteStepResultArgs")> _
Public NotInheritable Class ExecuteStepResultArgs
    Inherits EventArgs

    Public Enum ExecuteResult
        Success = 0
        ConditionError
        CommError
    End Enum

    Private m_Result As ExecuteResult
    Private m_CommResult As Integer
    Private m_ErrCode As Integer
    Private m_ErrCodeDetail As Long
    Public Property Result() As ExecuteResult
        Get
            Result = m_Result
        End Get
        Set(ByVal ExcRetCode As ExecuteResult)
            m_Result = ExcRetCode
        End Set
    End Property
    Public Property CommResult() As Integer
        Get
            CommResult = m_CommResult
        End Get
        Set(ByVal CommErrorCode As Integer)
            m_CommResult = CommErrorCode
        End Set
    End Property
    Public Property ErrCode() As Integer
        Get
            ErrCode = m_ErrCode
        End Get
        Set(ByVal ErrorCode As Integer)
            m_ErrCode = ErrorCode
        End Set
    End Property
    Public Property ErrCodeDetail() As Long
        Get
            ErrCodeDetail = m_ErrCodeDetail
        End Get
        Set(ByVal ErrorCodeDetail As Long)
            m_ErrCodeDetail = ErrorCodeDetail
        End Set
    End Property

    Public Sub New()
        ' A result that is never set reads as ConditionError, not Success.
        m_Result = ExecuteResult.ConditionError
        m_CommResult = 0
        m_ErrCode = 0
        m_ErrCodeDetail = 0
    End Sub
    ''' <summary>
    ''' Copies all four values from another instance, so the copy can be changed without touching
    ''' the source.
    ''' </summary>
    Public Sub New(ByVal e As ExecuteStepResultArgs)
        m_Result = e.Result
        m_CommResult = e.CommResult
        m_ErrCode = e.ErrCode
        m_ErrCodeDetail = e.ErrCodeDetail
    End Sub
End Class
#End Region

#Region "WizardInterface"

#Region "WizardAction"
<System.Runtime.InteropServices.ProgId( _
"WizardActionEventArgs_NET.WizardActionEventArgs")> _
Public NotInheritable Class WizardActionEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Values are fixed explicitly, from 0 for SettingClick to 4 for AssistFunc.
    ''' </summary>
    Public Enum WizardAction
        SettingClick = 0
        FirstStep = 1
        NextClick = 2
        CloseExit = 3
        AssistFunc = 4
    End Enum

    Public m_Action As WizardAction
    Public Property Action() As WizardAction
        Get
            Action = m_Action
        End Get
        Set(ByVal value As WizardAction)
            m_Action = value
        End Set
    End Property

    Public Sub New(ByVal UsrAction As WizardAction)
        Action = UsrAction
    End Sub
End Class
#End Region
#End Region
