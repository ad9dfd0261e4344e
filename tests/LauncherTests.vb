''' <summary>
''' The plain start: the launcher starts the remote tool beside it with its own arguments.
''' </summary>
Public Class LauncherTests

    <Fact>
    Public Sub PlainStartStartsTheRemoteToolWithTheSameArguments()
        File.Delete(ArgsFile)
        Dim launcher As Process = Process.Start(New ProcessStartInfo("mono", "VirtualRemoteToolAssist.exe /L=ENG hello") With {
            .WorkingDirectory = ProgramFolder, .UseShellExecute = False})

        Assert.True(launcher.WaitForExit(60000), "the launcher ends")
        Assert.Equal({"/L=ENG", "hello"}, RemoteToolArgs(2))
    End Sub

End Class
