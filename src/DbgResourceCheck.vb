''' <summary>
''' Debug window for checking resource error codes. The designer turns off its control box, so the
''' owner has to close it.
''' </summary>
Public Class DbgResourceCheck

    Private m_InvWizardShow As WizardForm.WizardShowDelegate
    Public Delegate Sub ShowWizardDelegate(ByVal e As WizardControlInfo)

    Private m_WizardControlInfo As WizardControlInfo = Nothing

    Private m_PauseNext As Boolean

    ''' <summary>
    ''' Holds a WizardForm.WizardShowDelegate, which is a different type from the ShowWizardDelegate
    ''' declared above.
    ''' </summary>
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

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub
End Class
