' Stand-ins for the Windows programs and servers that trayipsolution calls. One assembly serves
' them all: run.sh copies it under the names the program starts (cmd.exe, rasdial.exe, rasdial,
' /net.exe, xcopy.exe), and the servers start as "stubs.exe ippage PORT" and
' "stubs.exe smtp PORT CERT.pfx MAILDIR".
Module Stubs
    Function Main(ByVal args As String()) As Integer
        Dim name = LCase(Path.GetFileNameWithoutExtension(Environment.GetCommandLineArgs()(0).Replace("\", "/")))
        Select Case name
            Case "cmd" : Return Cmd.Run(args)
            Case "rasdial" : Return Rasdial.Run(args)
            Case "net" : Return Net.Run(args)
            Case "xcopy" : Return Xcopy.Run(args)
        End Select
        Select Case args(0)
            Case "ippage" : IpPage.Run(CInt(args(1)))
            Case "smtp" : SmtpServer.Run(CInt(args(1)), args(2), args(3))
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' A Windows path "x:\a\b" names the folder "a/b" inside the working folder's entry "x:\",
    ''' which stands for the drive (net.exe makes it for a mapped drive).
    ''' </summary>
    Function LocalPath(ByVal winpath As String) As String
        If winpath.Length >= 3 AndAlso winpath.Substring(1, 2) = ":\" Then
            Return LCase(winpath.Substring(0, 3)) & "/" & winpath.Substring(3).Replace("\", "/")
        End If
        Return winpath.Replace("\", "/")
    End Function
End Module
