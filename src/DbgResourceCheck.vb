''' <summary>
''' Lets a user build a WizardControlInfo by hand and pass it to the wizard through a delegate
''' supplied from outside. On load it fills the two combo boxes. Button1 copies the chosen step, the
''' condition and the two error-code boxes into a new WizardControlInfo and invokes WzdShowDelegate,
''' which must be set before the first click. CheckBox1 is mirrored into PauseNext.
''' </summary>
Public Class DbgResourceCheck

    Private m_InvWizardShow As WizardForm.WizardShowDelegate
    Public Delegate Sub ShowWizardDelegate(ByVal e As WizardControlInfo)

    Private m_WizardControlInfo As WizardControlInfo = Nothing

    Private m_PauseNext As Boolean

    Public Property WzdShowDelegate() As WizardForm.WizardShowDelegate
        Get
            Return m_InvWizardShow
        End Get
        Set(ByVal value As WizardForm.WizardShowDelegate)
            m_InvWizardShow = value
        End Set
    End Property

    Public Property PauseNext() As Boolean
        Get
            Return m_PauseNext
        End Get
        Set(ByVal value As Boolean)
            m_PauseNext = value
        End Set
    End Property

    Private Sub DbgResourceCheck_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The six steps and every wizard condition, listed by name.
        For StepNo As WizardControlInfo.CurrentStepVal = WizardControlInfo.CurrentStepVal.Step1 To WizardControlInfo.CurrentStepVal.Step6
            ComboBox1.Items.Add(StepNo)
        Next
        For Each Condition As WizardControlInfo.WizardCondition In [Enum].GetValues(GetType(WizardControlInfo.WizardCondition))
            ComboBox2.Items.Add(Condition)
        Next
        ' Preselects the first entries so that each combo box already has a selected item before
        ' Button1 is used.
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' View: the chosen step with the chosen condition as CommResult and the two boxes as ErrCode
    ''' and ErrCodeDetail.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        m_WizardControlInfo = New WizardControlInfo()
        m_WizardControlInfo.CurrentStep = CType(ComboBox1.SelectedItem, WizardControlInfo.CurrentStepVal)
        m_WizardControlInfo.CommResult = CType(ComboBox2.SelectedItem, Integer)
        ' Val reads the leading number and gives 0 for empty or non-numeric text; CInt then rounds
        ' half to even, so 12abc becomes 12 and 2.5 becomes 2.
        m_WizardControlInfo.ErrCode = CInt(Val(TextBox1.Text))
        m_WizardControlInfo.ErrCodeDetail = CLng(Val(TextBox2.Text))
        WzdShowDelegate.Invoke(m_WizardControlInfo)
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        PauseNext = CheckBox1.Checked
    End Sub
End Class
