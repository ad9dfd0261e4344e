''' <summary>
''' Stand-in for VirtualRemoteTool.exe, the remote tool that VirtualRemoteToolAssist starts (a
''' host program, not rebuilt here). It records the arguments it was started with, one a line, in
''' VirtualRemoteTool.args.txt beside itself, prints them and ends.
''' </summary>
Module VirtualRemoteTool

    Sub Main(ByVal args As String())
        ' The launcher names this program with a backslash before its file name, also off Windows.
        Dim exe As String = System.Reflection.Assembly.GetExecutingAssembly().Location.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        Dim path As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(exe), "VirtualRemoteTool.args.txt")

        System.IO.File.WriteAllLines(path, args)
        For Each arg As String In args
            Console.WriteLine(arg)
        Next
    End Sub

End Module
