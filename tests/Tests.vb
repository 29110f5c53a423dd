' Runs each job of trayipsolution through its own classes, in the working folder that run.sh
' prepares (stand-ins from stubs/ running), and ends with "N passed, N failed".
Imports System.Reflection
Module Tests
    Const SetupFile = "c:\bhsbackup\setup.txt"
    Const ListFile = "c:\bhsbackup\backuplist.txt"
    ''' <summary>
    ''' passed and failed count over every Test method that Main runs, and any failure makes Main
    ''' return 1.
    ''' </summary>
    Dim passed, failed As Integer
    Dim messages As New List(Of String)
    ''' <summary>
    ''' The timer ticks every 200 ms whenever a message loop runs, in Pump or inside a modal box's
    ''' own loop, so a box raised mid-test is closed instead of blocking the run.
    ''' </summary>
    WithEvents closer As New Timer With {.Interval = 200}

    Function Main() As Integer
        closer.Start()
        ' Tests are found by reflection: each static method whose name starts with "Test" runs.
        ' StartTray and the helpers are skipped by that prefix.
        For Each t In GetType(Tests).GetMethods(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            If Not t.Name.StartsWith("Test") Then Continue For
            ' Reset runs before every test so files and forms left by the previous one do not leak
            ' in.
            Reset()
            Try
                t.Invoke(Nothing, Nothing)
                passed += 1
                Console.WriteLine("PASS " & t.Name)
            Catch ex As TargetInvocationException
                failed += 1
                Console.WriteLine("FAIL " & t.Name & ": " & ex.InnerException.ToString())
            End Try
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0, 0, 1)
    End Function

    ' Message boxes are answered as a user would: their text (Mono's MessageBoxForm) is kept and the box closed.
    Sub closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles closer.Tick
        ' ToList copies the open forms first, because closing one changes Application.OpenForms
        ' during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name.Contains("MessageBox") Then
                messages.Add(Field(f, "msgbox_text"))
                f.Close()
            End If
        Next
    End Sub

    Sub Reset()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        If Directory.Exists("c:\bhsbackup\") Then Directory.Delete("c:\bhsbackup\")
        ' File.Delete does nothing when the file is absent, so Reset also works on a clean folder.
        File.Delete(SetupFile)
        File.Delete(ListFile)
        messages.Clear()
    End Sub

    ''' <summary>
    ''' Waits while turning the message loop every 20 ms, so timers and forms keep working. It stops
    ''' when done reports True or the seconds run out, whichever comes first, and it never fails by
    ''' itself; callers Check afterwards.
    ''' </summary>
    Sub Pump(ByVal seconds As Double, Optional ByVal done As Func(Of Boolean) = Nothing)
        Dim until = Now.AddSeconds(seconds)
        While Now < until AndAlso (done Is Nothing OrElse Not done())
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' GetField gives Nothing for an unknown name, so GetValue then throws and the test fails
    ''' rather than reading a wrong value.
    ''' </summary>
    Function Field(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(o)
    End Function

    Sub Check(ByVal ok As Boolean, ByVal what As String)
        If Not ok Then Throw New Exception(what)
    End Sub

    ''' <summary>
    ''' Counting these files before and after a step tells whether a mail was sent.
    ''' </summary>
    Function Mails() As String()
        Return Directory.GetFiles("mail")
    End Function

    Sub TestStartShowsTrayMenuAndSplash()
        Using tray As New TrayApplicationManager
            Check(tray.TrayIcon.Icon IsNot Nothing AndAlso tray.TrayIcon.Visible, "tray icon")
            Dim names = tray.RightClickMenu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text)
            ' The expected menu texts are joined with "|", and the empty text between "Calbenor
            ' Backup" and "E&xit" gives the "||".
            Check(String.Join("|", names) = "&Setup|Calbenor Backup||E&xit|send now", String.Join("|", names))
            Pump(1, Function() My.MyProject.Forms.SplashScreen1.Visible)
            Check(My.MyProject.Forms.SplashScreen1.Visible, "splash shown")
            tray.backup.PerformClick()
            Check(My.MyProject.Forms.Form1.Visible, "Calbenor Backup shows Form1")
        End Using
    End Sub

    Sub TestSetupSavesWhatForm1Reads()
        Using tray As New TrayApplicationManager
            tray.OpenMenuItem.PerformClick()
            Dim setup = My.MyProject.Forms.Form2
            Check(setup.Visible, "&Setup opens Form2")
            setup.custnumbox.Text = "ACME"
            setup.passbox.Text = "secret"
            setup.reciptbox.Text = "boss@acme.example"
            setup.timebox.Text = "14:05"
            setup.daybox.Text = "Monday"
            setup.savebutton.PerformClick()
        End Using
        ' Each WriteLine ends its value with a newline, so the expected text has five lines and a
        ' trailing newline.
        Check(File.ReadAllText(SetupFile) = "ACME|secret|boss@acme.example|14:05|Monday|".Replace("|", Environment.NewLine), "setup.txt")
        Dim backup As New Form1
        backup.Show()
        Check(Field(backup, "custnum") = "ACME" AndAlso Field(backup, "custpass") = "secret" AndAlso Field(backup, "recipt") = "boss@acme.example", "Form1 fields")
        ' Form1 puts the day before the time, the same "dddd HH:mm" shape the scheduled-backup
        ' test builds from Now.
        Check(Field(backup, "timetobackup") = "Monday 14:05", "backup time")
        backup.Close()
        ' A fresh Form2 reads setup.txt again in its Load, so the day box shows what was just
        ' saved.
        Dim again As New Form2
        again.Show()
        Check(again.daybox.Text = "Monday", "Form2 shows saved values")
    End Sub

    ''' <summary>
    ''' Writes a setup with only customer, password and recipient, waits up to 3 s for the tray's
    ''' coname field to be filled, then clicks sendit. The caller disposes the tray.
    ''' </summary>
    Function StartTray(ByVal recipient As String) As TrayApplicationManager
        Directory.CreateDirectory("c:\bhsbackup\")
        File.WriteAllLines(SetupFile, {"ACME", "secret", recipient})
        Dim tray As New TrayApplicationManager
        Pump(3, Function() Field(tray, "coname") IsNot Nothing)
        tray.sendit.PerformClick()
        Return tray
    End Function

    Sub TestChangedAddressIsMailedOnce()
        Dim before = Mails().Length
        Using tray = StartTray("boss@acme.example")
            tray.Timer1_Tick(Nothing, Nothing)
            Check(Mails().Length = before + 1, "one mail sent")
            ' Picking the newest file by write time finds this mail even when the folder holds
            ' mails from earlier runs.
            Dim mail = File.ReadAllText(Mails().OrderBy(Function(m) File.GetLastWriteTime(m)).Last())
            Check(mail.Contains("Subject: ACME") AndAlso mail.Contains("127.0.0.1"), mail)
            tray.sendit.PerformClick()
            tray.Timer1_Tick(Nothing, Nothing)
            ' The address has not changed since the first mail, so the second tick must add
            ' nothing.
            Check(Mails().Length = before + 1, "same address not mailed again")
            Check(messages.Count = 0, String.Join(";", messages))
            ' With the IP page down the check fails into a message box, not out of the timer.
            My.MySettings.Default("IpPage") = "http://127.0.0.1:1/myip.php"
            tray.sendit.PerformClick()
            Try
                tray.Timer1_Tick(Nothing, Nothing)
            Finally
                ' Finally restores the working page even if the tick throws, so later tests are
                ' not affected.
                My.MySettings.Default("IpPage") = "http://127.0.0.1:8080/myip.php"
            End Try
            Pump(2, Function() messages.Count > 0)
            Check(messages.Count = 1 AndAlso Mails().Length = before + 1, "failed check shown")
        End Using
    End Sub

    Sub TestNoRecipientSendsNothing()
        Dim before = Mails().Length
        Using tray = StartTray("")
            tray.Timer1_Tick(Nothing, Nothing)
        End Using
        ' With an empty recipient the tick must not add a mail.
        Check(Mails().Length = before, "no mail without a recipient")
    End Sub

    Sub TestForm1LoadCreatesMissingFiles()
        Dim backup As New Form1
        backup.Show()
        ' Reset removed both files, so Form1's Load has to create them and open Form2.
        Check(File.Exists(SetupFile) AndAlso File.Exists(ListFile), "setup.txt and backuplist.txt created")
        Check(My.MyProject.Forms.Form2.Visible, "Form2 opened")
        Check(backup.CheckedListBox1.Items.Count = 0, "empty list")
    End Sub

    Sub TestRemoveKeepsUncheckedFolders()
        Dim backup As New Form1
        backup.Show()
        backup.CheckedListBox1.Items.AddRange({"/srv/a", "/srv/b", "/srv/c"})
        backup.savelist()
        backup.button4.PerformClick()
        ' The box is closed by closer, and its text is kept in messages for the check below.
        Pump(1, Function() messages.Count > 0)
        Check(messages.Count = 1 AndAlso messages(0).Contains("No Items Checked"), "message: " & String.Join(";", messages))
        Check(File.ReadAllLines(ListFile).Length = 3, "nothing checked keeps the list")
        backup.CheckedListBox1.SetItemChecked(0, True)
        backup.CheckedListBox1.SetItemChecked(2, True)
        backup.button4.PerformClick()
        ' Checking items 0 and 2 and removing them must leave only the middle folder in the saved
        ' list.
        Check(String.Join(",", File.ReadAllLines(ListFile)) = "/srv/b", "checked folders removed")
    End Sub

    Sub TestBackupCopiesListedFoldersToShare()
        Dim sources = {Path.GetFullPath("data/one"), Path.GetFullPath("data/two")}
        For Each s In sources
            Directory.CreateDirectory(Path.Combine(s, "sub"))
            File.WriteAllText(Path.Combine(s, "sub", "file.txt"), s)
        Next
        Directory.CreateDirectory("c:\bhsbackup\")
        File.WriteAllLines(SetupFile, {"ACME", "secret", "", "14:05", "Monday"})
        File.WriteAllLines(ListFile, sources)
        Dim backup As New Form1
        backup.Show()
        backup.Button5.PerformClick()
        Check(File.Exists("bhsbackup.vpn"), "VPN dialed")
        Pump(60, Function() Not backup.Timer1.Enabled AndAlso Not backup.Timer2.Enabled AndAlso Not Directory.Exists("x:\"))
        For Each s In sources
            Dim copy = Path.Combine("shares/ACME", s.Remove(1, 1).TrimStart("/"c), "sub", "file.txt")
            Check(File.Exists(copy) AndAlso File.ReadAllText(copy) = s, "copied " & copy)
        Next
        Dim status = My.MyProject.Forms.Dialog1.statustext.Text
        ' sources(1) is the last listed folder, so its "Copying" line shows the backup went
        ' through the whole list.
        Check(status.Contains("VPN Connected") AndAlso status.Contains("Mapping Path") AndAlso status.Contains("Copying " & sources(1)), status)
        Check(Not Directory.Exists("x:\") AndAlso Not File.Exists("bhsbackup.vpn"), "x: unmapped and VPN hung up")
        Check(messages.Count = 0, "no message box stops the backup: " & String.Join(";", messages))
    End Sub

    Sub TestScheduledBackupStartsOncePerMinute()
        Dim backup As New Form1
        backup.Show()
        Dim tick = GetType(Form1).GetMethod("Timer3_Tick", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' Setting timetobackup to the current day and minute makes Timer3_Tick's comparison match,
        ' and the two ticks below fall within that same minute.
        GetType(Form1).GetField("timetobackup", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(backup, Now.ToString("dddd HH:mm"))
        tick.Invoke(backup, {Nothing, Nothing})
        tick.Invoke(backup, {Nothing, Nothing})
        backup.Timer1.Stop()
        File.Delete("bhsbackup.vpn")
        ' Split yields one more piece than there are matches, for example one "Starting Backup"
        ' gives two pieces and so 1.
        Dim starts = My.MyProject.Forms.Dialog1.statustext.Text.Split({"Starting Backup"}, StringSplitOptions.None).Length - 1
        Check(starts = 1, "backup started " & starts & " times")
    End Sub
End Module
