' Stand-in for net.exe "use D: \\SERVER\SHARE /USER:NAME PASSWORD": maps the drive by making the
' working folder's entry "d:\" a link to the share's folder, shares/SHARE (created when missing).
Module Net
    Declare Function symlink Lib "libc" (ByVal target As String, ByVal linkpath As String) As Integer

    Function Run(ByVal args As String()) As Integer
        If args.Length < 3 OrElse LCase(args(0)) <> "use" Then Return 1
        Dim drive = LCase(args(1)) & "\"
        Dim parts = args(2).Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries)
        If Directory.Exists(drive) Then
            Console.WriteLine("System error 85 has occurred. The local device name is already in use.")
            Return 2
        End If
        Dim share = Path.GetFullPath(Path.Combine("shares", parts(parts.Length - 1)))
        Directory.CreateDirectory(share)
        If symlink(share, drive) <> 0 Then Return 2
        Console.WriteLine("The command completed successfully.")
        Return 0
    End Function
End Module
