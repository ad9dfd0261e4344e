' Starts the form only when this process creates the named mutex, so a second launch exits without
' showing anything.
Option Explicit On

Imports System.Threading

Friend Module StartUp
    ''' <summary>
    ''' Kept in a module field, so the mutex stays alive and owned for as long as the form runs.
    ''' </summary>
    Private _mutex As Mutex
    Private Const _MUTEXNAME As String = "OBDEDEX_VirtualRemoteToolAssist"

    <STAThread()> _
    Public Sub Main()
        Dim createdNew As Boolean

        '二重起動しないように排他処理を行う
        'ミューテックス オブジェクトを作成する
        _mutex = New Mutex(True, _MUTEXNAME, createdNew)
        If Not createdNew Then
            '既に、二重起動していると判断する
            Console.WriteLine("多重起動！")
            Exit Sub
        End If


        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Dim clForm As MainControlForm
        clForm = New MainControlForm

        Application.Run(clForm)
        clForm.Dispose()

    End Sub

End Module
