' Reads the process command line once, at construction, and exposes a language token plus wizard
' and demo flags. Each argument is echoed to the console and then tested against the "/L=" form
' and the single-switch forms. When several arguments set the language, the last one wins.
Option Explicit On
Option Strict On

Friend Class CommandLineArguments
    Private Const LANGUAGE_ARGUMENT As String = "/L="
    Private Const LANGUAGE_ARGUMENT_OLDPRO4_ENG As String = "L=EN"                          ' Add 2013.08.19
    Private Const LANGUAGE_ARGUMENT_OLDPRO4_JPN As String = "L=JP"                          ' Add 2013.08.19
    Private Const LANGUAGE_ARGUMENT_OLD_ENG As String = "E"
    Private Const LANGUAGE_ARGUMENT_OLD_JPN As String = "J"

    Private Const WIZARD_ARGUMENT As String = "WIZARD"
    Private Const WIZARD_DEMO As String = "DEMO"

    Private m_Language As String
    Private m_Wizard As Boolean
    Private m_Demo As Boolean

    Public ReadOnly Property Language() As String
        Get
            Language = m_Language
        End Get
    End Property

    Public ReadOnly Property IsWizard() As Boolean
        Get
            IsWizard = m_Wizard
        End Get
    End Property
    Public ReadOnly Property IsDemo() As Boolean
        Get
            IsDemo = m_Demo
        End Get
    End Property

    Public Sub New()
        m_Wizard = False
        m_Demo = False
        m_Language = ""
        m_Wizard = False
        m_Demo = False

        ' All parsing happens here, and the read-only properties afterwards return only what it
        ' found.
        AnalyzeCommandLineArgs()
    End Sub

    Private Sub AnalyzeCommandLineArgs()
        Dim str_arg As String
        Dim str_args As String

        For Each str_arg In My.Application.CommandLineArgs
            Console.WriteLine(str_arg)

            'Check the "/L="
            If str_arg.Length > 5 Then
                ' Example: "/l=jpn" has length 6, its first three characters uppercase to "/L=",
                ' and the language becomes "JPN". Arguments of five characters or fewer, such as
                ' "/L=EN", skip this test.
                If str_arg.Substring(0, LANGUAGE_ARGUMENT.Length).ToUpper = LANGUAGE_ARGUMENT Then
                    m_Language = str_arg.Substring(LANGUAGE_ARGUMENT.Length).ToUpper
                End If
            End If

            'Check "-" or "/"
            ' Left gives "" for an empty argument, which is no switch.
            str_args = Left(str_arg, 1)

            If ((str_args = "-") Or (str_args = "/")) Then
                ' The switch text after the prefix is uppercased, so "-wizard" and "/Wizard" both
                ' set the wizard flag, and "/L=EN" arrives here as "L=EN" and selects English.
                str_args = str_arg.Substring(1, str_arg.Length - 1).ToUpper
                'Both "E" and "L=EN" select English
                If str_args = LANGUAGE_ARGUMENT_OLD_ENG OrElse str_args = LANGUAGE_ARGUMENT_OLDPRO4_ENG Then        ' Modify 2013.08.19
                    m_Language = "ENG"
                    'Both "J" and "L=JP" select Japanese
                ElseIf str_args = LANGUAGE_ARGUMENT_OLD_JPN OrElse str_args = LANGUAGE_ARGUMENT_OLDPRO4_JPN Then   ' Modify 2013.08.19
                    m_Language = "JPN"
                ElseIf str_args = WIZARD_ARGUMENT Then
                    m_Wizard = True
                ElseIf str_args = WIZARD_DEMO Then
                    m_Demo = True
                End If
            End If
        Next str_arg
    End Sub
End Class
