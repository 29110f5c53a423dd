' Keeps a saved folder list and a day and time read from setup files under c:\bhsbackup, and runs
' one chain of steps on the UI thread when that time comes or Start Backup is pressed. startbackup
' dials the VPN, Timer1 pings the server and then MapNetworkDrive maps x:, uploadnow copies each
' saved folder with xcopy, and Timer2 unmaps x: and hangs up. Steps hand data on through form
' fields such as srce, dest and custnum, and status text goes to the Dialog1 default instance.
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Net.Mail
Imports Microsoft.VisualBasic
Public Class Form1

    ''' <summary>
    ''' Field order and types follow the Win32 NETRESOURCE layout because the structure is passed
    ''' ByRef to WNetAddConnection2A, so reordering fields breaks the marshalled call.
    ''' </summary>
    Structure NETRESOURCE
        Dim dwScope As Integer
        Dim dwType As Integer
        Dim dwDisplayType As Integer
        Dim dwUsage As Integer
        Dim lpLocalName As String
        Dim lpRemoteName As String
        Dim lpComment As String
        Dim lpProvider As String
    End Structure

    Public Const EntryName As String = "Bhsbackup"

    ' The flag to set the Function to forcefully close the connection
    Public Const ForceDisconnect As Integer = 1 ' Normal disconnect = 0   

    ' Declare the WNetAddConnection2 Function
    Public Declare Function WNetAddConnection2 Lib "mpr.dll" Alias "WNetAddConnection2A" ( _
                            ByRef lpNetResource As NETRESOURCE, _
                            ByVal lpPassword As String, _
                            ByVal lpUserName As String, _
                            ByVal dwFlags As Integer) _
                            As Integer

    Public Declare Function WNetCancelConnection2 Lib "mpr" Alias "WNetCancelConnection2A" ( _
                            ByVal lpName As String, _
                            ByVal dwFlags As Integer, _
                            ByVal fForce As Integer) _
                            As Integer

    Public Const RESOURCETYPE_DISK As Long = &H1&

    Private Declare Function WNetAddConnection Lib "mpr.dll" Alias "WNetAddConnectionA" ( _
                            ByVal lpszNetPath As String, _
                            ByVal lpszstrPassword As String, _
                            ByVal lpszLocalName As String) As Long

    ''' <summary>
    ''' Returns True only when WNetCancelConnection2 returns 0; DriveLetter is a bare letter, so "X"
    ''' becomes "X:", and the force flag closes the connection even with files open.
    ''' </summary>
    Public Function UnMapDrive(ByVal DriveLetter As String) As Boolean
        Dim ret As Integer

        ' Append the required ":" to the device (drive letter).
        Dim Device As String = DriveLetter & ":"

        ret = WNetCancelConnection2(Device, _
                0, ForceDisconnect)
        ' Check the return code from the function call
        If ret = 0 Then
            ' If we get a 0 back from the function then
            ' we unmapped successfully            
            Return True
        Else
            Return False
        End If
    End Function

    Dim drvletter As String
    Private w As StreamWriter
    Private r As StreamReader
    ''' <summary>
    ''' First line of setup.txt, used as both the share name on the server and the user name for net
    ''' use.
    ''' </summary>
    Dim custnum As String
    Dim custpass As String
    Dim rip As String
    Dim uploadcnt As Integer
    Dim uploadedcnt As Integer
    Dim lfile As String
    Dim r1path As String
    Dim srce As String
    Dim dest As String
    ''' <summary>
    ''' Letter Timer2 unmaps; set to "X" on load to match the x: that MapNetworkDrive maps.
    ''' </summary>
    Dim drvchar As String
    Dim btime As String
    Dim bday As String
    Dim recipt As String
    ''' <summary>
    ''' Day and time joined with a space, e.g. "Monday 14:05", which Timer3 compares with the clock.
    ''' </summary>
    Dim timetobackup As String
    Dim laststart As String
    Dim maptries As Integer
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        startbackup()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        FolderBrowserDialog2.Reset()
        FolderBrowserDialog2.ShowDialog()
        Dim mypath As String = FolderBrowserDialog2.SelectedPath
        ' After Reset a cancelled dialog leaves SelectedPath empty, so only a chosen folder is
        ' added and saved.
        If mypath > "" Then
            CheckedListBox1.Items.Add(mypath)
            savelist()
        End If
    End Sub


#Region "rasdial.exe"
    Private Sub diconnectvpn()
        Shell("rasdial bhsbackup /DISCONNECT", AppWinStyle.Hide, True, 45000)

    End Sub


#End Region

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button4.Click
        'remove folders from checkedlist box

        If CheckedListBox1.CheckedItems.Count > 0 Then 'if directories have been selected, remove them.
            ' Each Remove drops the item from CheckedItems, so taking index 0 until the count is
            ' zero clears every checked entry.
            While CheckedListBox1.CheckedItems.Count > 0
                CheckedListBox1.Items.Remove(CheckedListBox1.CheckedItems(0))
            End While

            savelist()
        Else
            MsgBox("No Items Checked")

        End If
    End Sub

    ''' <summary>
    ''' Overwrites backuplist.txt with every entry, checked or not, one per line; uploadnow reads
    ''' this file, not the list box.
    ''' </summary>
    Sub savelist()
        'if remove directory button, save after change
        w = New StreamWriter("c:\bhsbackup\backuplist.txt")
        For i = 0 To CheckedListBox1.Items.Count - 1
            w.WriteLine(CStr(CheckedListBox1.Items(i)))
        Next
        w.Close()
    End Sub
    ''' <summary>
    ''' setup.txt is read as five lines in fixed order: customer number, password, recipient, time,
    ''' day.
    ''' </summary>
    Private Sub Form1_Load1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If File.Exists("c:\bhsbackup\setup.txt") Then ' check file is there.
            r = New StreamReader("c:\bhsbackup\setup.txt")
            custnum = r.ReadLine
            custpass = r.ReadLine
            recipt = r.ReadLine
            btime = r.ReadLine
            bday = r.ReadLine
            timetobackup = bday & " " & btime
            r.Close()

        Else
            ' With no setup file an empty one is created, so on later loads every ReadLine gives
            ' Nothing and timetobackup is a single space, which Timer3 never matches.
            Form2.Show()
            Form2.Focus()
            Dim mydirectory = "c:\bhsbackup\"
            If Directory.Exists(mydirectory) = False Then
                System.IO.Directory.CreateDirectory(mydirectory)
            End If

            w = New StreamWriter("c:\bhsbackup\setup.txt")
            w.Close()

        End If
        'save directories to file to show again next time software is loaded up.
        If File.Exists("c:\bhsbackup\backuplist.txt") Then 'check a file for list of folders to be backedup

        Else
            w = New StreamWriter("c:\bhsbackup\backuplist.txt")
            w.Close()
            Form2.Show()
            Form2.Focus()

        End If

        'insert backup list into checkedlistbox1.

        r = New StreamReader("c:\bhsbackup\backuplist.txt")
        While r.Peek > -1 'add files for upload.
            lfile = r.ReadLine
            CheckedListBox1.Items.Add(lfile) 'add folder to checkbox list
        End While
        r.Close()
        drvchar = "X"

    End Sub

    Private Sub SetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupToolStripMenuItem.Click
        Form2.Show()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick

        Dim mynow As Date = DateTime.Now
        Dim format As String = "dddd HH:mm"
        ' "dddd" gives the full day name, so bday "Monday" and btime "14:05" match at "Monday
        ' 14:05"; btime needs the two-digit 24-hour form.
        ' laststart keeps a backup from starting twice in the same minute.
        If mynow.ToString(format) = timetobackup And mynow.ToString("yyyy-MM-dd HH:mm") <> laststart Then
            laststart = mynow.ToString("yyyy-MM-dd HH:mm")
            startbackup()
        End If

    End Sub
    ''' <summary>
    ''' Blocks until rasdial exits, then starts Timer1 to check the link 5 seconds later; Timer1
    ''' calls back here when the check fails, so dialing repeats until the server answers.
    ''' </summary>
    Sub startbackup()

        Dim thetime As Date = Now

        Dialog1.Show()

        Dialog1.statustext.AppendText("Starting Backup " & thetime)


        Dialog1.statustext.AppendText(Environment.NewLine + "Connecting")


        Dim p1 As New Process()
        Dim mycmds As String
        mycmds = "/c rasdial.exe bhsbackup " & My.Settings.VpnUser & " " & My.Settings.VpnPassword


        p1.StartInfo.FileName = "cmd.exe"
        p1.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        p1.StartInfo.Arguments = mycmds
        p1.Start()
        ' check for result
        p1.WaitForExit()


        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'stop timer
        Timer1.Stop()
        ' Timer1 is stopped first so each dial gets a single check; the ping waits up to 1000 ms.
        If My.Computer.Network.Ping(My.Settings.ServerAddress, 1000) = True Then
            Dialog1.statustext.AppendText(Environment.NewLine + "VPN Connected")
            maptries = 0
            MapNetworkDrive(My.Settings.ServerAddress, custnum)
        Else
            Threading.Thread.Sleep(3000)
            startbackup()

        End If

    End Sub
    ''' <summary>
    ''' The net use arguments map x: to the custnum share on the server, with custnum as user and
    ''' custpass as password.
    ''' </summary>
    Sub MapNetworkDrive(ByVal servername As String, ByVal sharename As String, Optional ByVal driveletter As String = "*")
        '=========================================================================
        ' "Net use" equivalent statement to map network drive
        '-------------------------------------------------------------------------
        ' Parameters :
        '
        ' servername   : Name of server (or IP address) and its NETLOGON folder.
        ' sharename    : ShareName on server to map
        ' driveletter  : Optional - drive letter you would like to assign to 
        '              : this Map. Valid Values are A to Z, or * for first 
        '              : available drive letter.
        '=========================================================================
        ' Initialize new instance of ProcessStartInfo and store "Net" location as
        ' defined by Environment.SystemDirectory.
        maptries += 1
        Dim InfoNetUse As New ProcessStartInfo(Environment.SystemDirectory & "\net.exe")


        InfoNetUse.Arguments = String.Format("use x: {0} /USER:{1} {2}", _
                                             QuoteArgument("\\" & My.Settings.ServerAddress & "\" & custnum), _
                                             QuoteArgument(custnum), _
                                             QuoteArgument(custpass))

        InfoNetUse.CreateNoWindow = True
        ' Start Net use to "Map" a Network drive. 
        Process.Start(InfoNetUse)
        Dialog1.statustext.AppendText(Environment.NewLine + "Mapping Path")
        ' net use is not awaited, so this sleep gives it 10 seconds before x:\ is tested; if x:\
        ' is still missing the method calls itself, starting net use again and blocking another 10
        ' seconds, up to three tries; then the VPN is torn down.
        Threading.Thread.Sleep(10000)
        'check have a drive mapped.
        If Directory.Exists("x:\") = True Then
            uploadnow()
        ElseIf maptries < 3 Then
            MapNetworkDrive(My.Settings.ServerAddress, custnum)
        Else
            Dialog1.statustext.AppendText(Environment.NewLine + "Mapping Failed")
            Timer2.Start()
        End If

    End Sub
    ''' <summary>
    ''' Copies every non-empty line of backuplist.txt, one folder at a time since each xcopy is
    ''' awaited; Timer2 tears the connection down 10 seconds after the last copy.
    ''' </summary>
    Sub uploadnow()
        Dialog1.pbartimer.Start()
        r1path = ""
        lfile = ""
        r = New StreamReader("c:\bhsbackup\backuplist.txt")

        While r.Peek > -1
            uploadcnt = uploadcnt + 1
            lfile = r.ReadLine
            If lfile > "" Then


                ' Dropping the colon keeps the drive letter as a folder: "C:\Data" becomes
                ' "x:\C\Data\", and the trailing backslash tells xcopy the target is a directory.
                r1path = lfile.Remove(1, 1)
                r1path = "x:\" + r1path + "\"
                Dialog1.statustext.AppendText(Environment.NewLine + r1path)
                Dialog1.statustext.AppendText(Environment.NewLine + "Copying " & lfile)
                srce = lfile
                dest = r1path
                Copy1Directory()
            End If
        End While
        Timer2.Start()


        r.Close()

    End Sub
    Sub Copy1Directory()
        Dim myCMD2 As String
        Dim p As New Process()
        ' /s subfolders, /d only files newer than the target, /y no overwrite prompt, /h hidden
        ' and system files, /r overwrite read-only, /a only archive-flagged files, /c continue
        ' after errors.
        myCMD2 = QuoteArgument(srce) + " " + QuoteArgument(dest) + " /s/d/y/h/r/a/c"


        p.StartInfo.FileName = "xcopy.exe"
        p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        p.StartInfo.Arguments = myCMD2
        p.Start()

        p.WaitForExit()
    End Sub
    ''' <summary>
    ''' Quotes one argument by the Windows command-line rules: backslashes before a quote or the
    ''' closing quote are doubled and an embedded quote gets one more, so C:\My Dir\ becomes "C:\My
    ''' Dir\\" and a"b becomes "a\"b".
    ''' </summary>
    Private Shared Function QuoteArgument(ByVal value As String) As String
        If value Is Nothing Then value = ""
        Dim sb As New System.Text.StringBuilder("""")
        Dim backslashes As Integer = 0
        For Each c As Char In value
            If c = "\"c Then
                backslashes += 1
            ElseIf c = """"c Then
                sb.Append("\"c, backslashes * 2 + 1)
                backslashes = 0
                sb.Append(c)
            Else
                sb.Append("\"c, backslashes)
                backslashes = 0
                sb.Append(c)
            End If
        Next
        sb.Append("\"c, backslashes * 2)
        sb.Append(""""c)
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Stop comes after the teardown, but both calls block, so the timer cannot tick again before
    ''' it runs.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        'disconnect the vpn and remove the x drive.
        UnMapDrive(drvchar)
        diconnectvpn()
        Timer2.Stop()  'stop this 

    End Sub
End Class
