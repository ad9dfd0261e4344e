Option Strict On

Imports Microsoft.VisualBasic

''' <summary>
''' Plain holder for the wizard's state. A new field must be initialised in the constructor and
''' added to Copy, or copies will silently keep the old value.
''' </summary>
Public Class WizardControlInfo

#Region "Field"
    ' Current step
    Private m_CurrentStep As CurrentStepVal
    ' Communication result
    Private m_CommResult As Integer
    ' Error code
    Private m_ErrCode As Integer
    ' Detailed error code
    Private m_ErrCodeDetail As Long

    ' Projector type id
    Private m_PJTypeId As Byte
    ' Projector type sub id
    Private m_PJTypeSubId As Byte
    ' Projector type version
    Private m_PJTypeVersion As Byte

#End Region

#Region "Property"
    ''' <summary>
    ''' Current step
    ''' </summary>
    Property CurrentStep() As CurrentStepVal
        Get
            Return m_CurrentStep
        End Get
        Set(ByVal value As CurrentStepVal)
            m_CurrentStep = value
        End Set
    End Property
    ''' <summary>
    ''' Communication result
    ''' </summary>
    Property CommResult() As Integer
        Get
            Return m_CommResult
        End Get
        Set(ByVal value As Integer)
            m_CommResult = value
        End Set
    End Property
    ''' <summary>
    ''' Error code
    ''' </summary>
    Property ErrCode() As Integer
        Get
            Return m_ErrCode
        End Get
        Set(ByVal value As Integer)
            m_ErrCode = value
        End Set
    End Property
    ''' <summary>
    ''' Detailed error code
    ''' </summary>
    Property ErrCodeDetail() As Long
        Get
            Return m_ErrCodeDetail
        End Get
        Set(ByVal value As Long)
            m_ErrCodeDetail = value
        End Set
    End Property
    ''' <summary>
    ''' Projector type id
    ''' </summary>
    Property PJTypeId() As Byte
        Get
            Return m_PJTypeId
        End Get
        Set(ByVal value As Byte)
            m_PJTypeId = value
        End Set
    End Property
    ''' <summary>
    ''' Projector type sub id
    ''' </summary>
    Property PJTypeSubId() As Byte
        Get
            Return m_PJTypeSubId
        End Get
        Set(ByVal value As Byte)
            m_PJTypeSubId = value
        End Set
    End Property
    ''' <summary>
    ''' Projector type version
    ''' </summary>
    Property PJTypeVersion() As Byte
        Get
            Return m_PJTypeVersion
        End Get
        Set(ByVal value As Byte)
            m_PJTypeVersion = value
        End Set
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Starts with no step and every code and type identifier at 0. These are the same values
    ''' the fields would get by default, apart from CurrentStep.
    ''' </summary>
    Public Sub New()
        ' Set explicitly because Step1 is 0, so the enum's default value would otherwise read
        ' as Step1 rather than "no step".
        CurrentStep = CurrentStepVal.NoStep
        CommResult = 0
        ErrCode = 0
        ErrCodeDetail = 0
        PJTypeId = 0
        PJTypeSubId = 0
        PJTypeVersion = 0
    End Sub

#End Region

#Region "Copy"
    ''' <summary>
    ''' Overwrites every field of this instance with the values from e. All fields are value
    ''' types, so afterwards the two instances share nothing, and later changes to either do not
    ''' affect the other. Passing Nothing throws a NullReferenceException when CurrentStep is
    ''' read, before any field has been changed.
    ''' </summary>
    Public Sub Copy(ByVal e As WizardControlInfo)
        ' Copied in the same order as the fields are declared, which makes a missing field
        ' easy to spot.
        CurrentStep = e.CurrentStep
        CommResult = e.CommResult
        ErrCode = e.ErrCode
        ErrCodeDetail = e.ErrCodeDetail
        PJTypeId = e.PJTypeId
        PJTypeSubId = e.PJTypeSubId
        PJTypeVersion = e.PJTypeVersion
    End Sub
#End Region

#Region "Enum"
    ' Current step
    Public Enum CurrentStepVal
        ' No step
        NoStep = -1

        ' Step 1
        Step1 = 0

        ' Step 2
        Step2

        ' Step 3
        Step3

        ' Step 4
        Step4

        ' Step 5
        Step5

        ' Step 6
        Step6
    End Enum

    ' Condition when operation mode is wizard
    Public Enum WizardCondition
        ' Success
        Success = 0

        '//////////////////////////////////////////////////////
        ' Error code (PJ error)
        '//////////////////////////////////////////////////////
        ' Stopped to use P/J by "ending processing" 
        ErrPjSepa = -1000

        ' When standby (It is caused by picture mute or Temp alarm. )
        ErrStandby = -1001

        ' When cooling (It is caused by Power Off)
        ErrCooling = -1002

        ' Input terminal is not analogRCA.
        ErrInputTerm = -1003

        ' Not signal
        ErrNoSignal = -1004

        ' Timeout
        ErrConditionCheckTimeout = -1005

        '//////////////////////////////////////////////////////
        ' Error code (Other error)
        '//////////////////////////////////////////////////////
        '  Not set the driver
        ErrDriver = -1006

        ' Don't connect the P/J
        ErrNotConnection = -1007

        ' Not support P/J
        ErrNotSupportPJ = -1008

        ' Picture mute is ON. 
        ErrPicMuteOn = -1009

        ' Still cannot start up
        ErrTurnOn = -1010

        ' Stopped to use the assist wizard by "end processing" 
        ErrAppSepa = -2000
    End Enum

#End Region
End Class
