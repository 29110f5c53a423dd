' Runs the tray menu and mails the public IP address whenever it changes. Timer2 waits for the
' setup file, which fills coname, passw and sendto. Timer1 ticks each second, counting tcount up
' to 3600 before each check. No check runs until sendto holds a value. Loading setup or choosing
' "send now" shortens the wait by moving tcount. The address from GetIP is compared with mylipold,
' so mail goes out only on a change.
Imports System.ComponentModel
Imports System.Net
Imports System.Net.Mail
Imports System.IO
Public Class TrayApplicationManager
    ''' <summary>
    ''' Counts Timer1 ticks of 1000 ms, so 3600 means an hour has passed.
    ''' </summary>
    Dim tcount As Integer
    ''' <summary>
    ''' Starts as Nothing, so the first successful check always mails.
    ''' </summary>
    Dim mylipold As String
    Dim r As StreamReader
    Dim coname As String
    Dim sendto As String
    Dim passw As String
    Private Sub OpenMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenMenuItem.Click
        Form2.Show()
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        Application.Exit()
    End Sub

    Private Sub backup_click(ByVal sender As Object, ByVal e As EventArgs) Handles backup.Click
        Form1.Visible = True
    End Sub
    ''' <summary>
    ''' Setting the count to its limit makes the next Timer1 tick, within about a second, run the
    ''' check.
    ''' </summary>
    Private Sub sendit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles sendit.Click
        tcount = 3600
    End Sub

    ''' <summary>
    ''' Returns the whole response body unchanged, and that raw text is what gets compared and
    ''' mailed.
    ''' </summary>
    Function GetIP() As String

        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing
        Dim reader As StreamReader
        Dim address As Uri
        Dim data As String

        ' Create the web request 
        address = New Uri(My.Settings.IpPage)

        ' Create the request 
        request = DirectCast(WebRequest.Create(address), HttpWebRequest)

        ' Set type to GET 
        request.Method = "GET"

        ' Get response 
        response = DirectCast(request.GetResponse(), HttpWebResponse)

        ' Get the response stream into a reader 
        reader = New StreamReader(response.GetResponseStream())

        ' Read the whole contents and return as a string 
        data = reader.ReadToEnd()

        response.Close()

        ' Return the data 
        Return data

    End Function
    Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each early tick only adds one to the count.
        If tcount < 3600 Then
            tcount += 1
            Exit Sub
        End If
        ' Before setup is read, sendto is Nothing, which VB treats as equal to "", so nothing is
        ' sent.
        If sendto = "" Then Exit Sub
        tcount = 0
        Try
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing
        Dim reader As StreamReader
        Dim address As Uri
        Dim data As String

        ' Create the web request 
        address = New Uri(My.Settings.IpPage)

        ' Create the request 
        request = DirectCast(WebRequest.Create(address), HttpWebRequest)

        ' Set type to GET 
        request.Method = "GET"

        ' Get response 
        response = DirectCast(request.GetResponse(), HttpWebResponse)

        ' Get the response stream into a reader 
        reader = New StreamReader(response.GetResponseStream())

        ' Read the whole contents
        data = reader.ReadToEnd()

        response.Close()

        Dim lip As String
        lip = GetIP()
        If mylipold = lip Then Exit Sub
            ' The address is stored before sending, so a failed send is not retried until the
            ' address changes again.
            mylipold = lip
            Dim SmtpMail As New SmtpClient
            Dim MyMailMessage As New MailMessage
            SmtpMail.Credentials = New Net.NetworkCredential(My.Settings.SmtpUser, My.Settings.SmtpPassword)
            SmtpMail.Port = 587
            SmtpMail.Host = My.Settings.SmtpHost
            MyMailMessage.From = New System.Net.Mail.MailAddress("autosender@mailer.example")
            MyMailMessage.To.Add("ipreporter@reports.example")
            ' The subject carries the company name and the body the address. sendto only gates
            ' sending and is not a recipient.
            MyMailMessage.Subject = coname
            MyMailMessage.Body = mylipold
            SmtpMail.EnableSsl = True
            SmtpMail.Send(MyMailMessage)


        Catch ex As Exception
            ' Failures are shown in a message box.
            MsgBox(ex.ToString)
            Exit Sub
        End Try


    End Sub

    Private Sub RightClickMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RightClickMenu.Click

    End Sub

    Private Sub splashtimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles splashtimer.Tick
        ' The 1 ms interval lets this run once, just after startup.
        SplashScreen1.Visible = True

        splashtimer.Stop()
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If File.Exists("c:\bhsbackup\setup.txt") = True Then
            Timer2.Enabled = False
            ' The file's first three lines are read in order: company name, password, then sendto.
            ' Missing lines give Nothing.
            r = New StreamReader("c:\bhsbackup\setup.txt")
            coname = r.ReadLine
            passw = r.ReadLine
            sendto = r.ReadLine
            ' From 3550, Timer1 reaches 3600 after 50 ticks and checks on the 51st, about 51
            ' seconds after setup loads.
            tcount = 3550
            r.Close()

        End If
        ' After the first tick, polling for the file slows to once a minute.
        Timer2.Interval = 60000
    End Sub

    Private Sub RightClickMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles RightClickMenu.Opening

    End Sub
End Class
