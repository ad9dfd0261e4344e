''' <summary>
''' The plain start: the launcher starts the remote tool beside it with its own arguments.
''' </summary>
Public Class LauncherTests

    <Fact>
    Public Sub PlainStartStartsTheRemoteToolWithTheSameArguments()
        File.Delete(ArgsFile)
        Dim launcher As Process = Process.Start(New ProcessStartInfo("mono", "VirtualRemoteToolAssist.exe /L=ENG hello ""my file.txt""") With {
            .WorkingDirectory = ProgramFolder, .UseShellExecute = False})

        Assert.True(launcher.WaitForExit(60000), "the launcher ends")
        Assert.Equal({"/L=ENG", "hello", "my file.txt"}, RemoteToolArgs(3))
    End Sub

End Class
