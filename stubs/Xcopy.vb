' Stand-in for xcopy.exe "SOURCE TARGET\ [/s] [/d] [/y] [/h] [/r] [/a] [/c]": copies the source
' folder's files into the target folder. /s takes subfolders, /d only files newer than the target's
' copy, /h hidden (dot) files, /r overwrites read-only copies, /c goes on after an error. /y needs
' no prompt here. Linux keeps no archive bit, so with /a every file counts as changed.
Module Xcopy
    Dim flags As String
    Dim copied As Integer

    Function Run(ByVal args As String()) As Integer
        flags = LCase(String.Join("", args, 2, args.Length - 2))
        Dim source = LocalPath(args(0))
        If Not Directory.Exists(source) Then
            Console.WriteLine("File not found - " & args(0))
            Return 4
        End If
        Dim failed = Not CopyFolder(source, LocalPath(args(1)))
        Console.WriteLine(copied & " File(s) copied")
        If failed Then Return 4
        Return 0
    End Function

    Function Has(ByVal flag As String) As Boolean
        Return flags.Contains("/" & flag)
    End Function

    Function CopyFolder(ByVal source As String, ByVal target As String) As Boolean
        For Each f In Directory.GetFiles(source)
            Dim name = Path.GetFileName(f)
            If name.StartsWith(".") AndAlso Not Has("h") Then Continue For
            Dim dest = Path.Combine(target, name)
            If Has("d") AndAlso File.Exists(dest) AndAlso File.GetLastWriteTimeUtc(dest) >= File.GetLastWriteTimeUtc(f) Then Continue For
            Try
                Directory.CreateDirectory(target)
                If File.Exists(dest) AndAlso Has("r") Then File.SetAttributes(dest, FileAttributes.Normal)
                File.Copy(f, dest, True)
                copied += 1
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                If Not Has("c") Then Return False
            End Try
        Next
        If Has("s") Then
            For Each d In Directory.GetDirectories(source)
                If Not CopyFolder(d, Path.Combine(target, Path.GetFileName(d))) Then Return False
            Next
        End If
        Return True
    End Function
End Module
