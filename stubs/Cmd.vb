' Stand-in for cmd.exe: "/c PROGRAM ARGS" runs the program from the working folder and returns
' its exit code.
Module Cmd
    Function Run(ByVal args As String()) As Integer
        If args.Length < 2 OrElse LCase(args(0)) <> "/c" Then Return 1
        Dim p = Process.Start(args(1), String.Join(" ", args, 2, args.Length - 2))
        p.WaitForExit()
        Return p.ExitCode
    End Function
End Module
