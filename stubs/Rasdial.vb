' Stand-in for rasdial.exe: "ENTRY USER PASSWORD" dials and "ENTRY /DISCONNECT" hangs up. The
' link is up while the file "ENTRY.vpn" stands in the working folder.
Module Rasdial
    Function Run(ByVal args As String()) As Integer
        Dim state = LCase(args(0)) & ".vpn"
        If args.Length > 1 AndAlso UCase(args(1)) = "/DISCONNECT" Then
            If Not File.Exists(state) Then
                Console.WriteLine("You are not connected to " & args(0) & ".")
                Return 1
            End If
            File.Delete(state)
        Else
            File.WriteAllText(state, "connected as " & args(1) & Environment.NewLine)
            Console.WriteLine("Connected to " & args(0) & ".")
        End If
        Console.WriteLine("Command completed successfully.")
        Return 0
    End Function
End Module
