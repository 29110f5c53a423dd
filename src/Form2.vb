' Edits c:\bhsbackup\setup.txt, one value a line: customer number, password, recipient, backup
' time (HH:mm) and backup day (a full day name), the order Form1 and TrayApplicationManager read.
Public Class Form2

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IO.File.Exists("c:\bhsbackup\setup.txt") Then
            Dim r As New IO.StreamReader("c:\bhsbackup\setup.txt")
            custnumbox.Text = r.ReadLine
            passbox.Text = r.ReadLine
            reciptbox.Text = r.ReadLine
            timebox.Text = r.ReadLine
            daybox.Text = r.ReadLine
            r.Close()
        End If
    End Sub

    Private Sub savebutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles savebutton.Click
        IO.Directory.CreateDirectory("c:\bhsbackup\")
        Dim w As New IO.StreamWriter("c:\bhsbackup\setup.txt")
        w.WriteLine(custnumbox.Text)
        w.WriteLine(passbox.Text)
        w.WriteLine(reciptbox.Text)
        w.WriteLine(timebox.Text)
        w.WriteLine(daybox.Text)
        w.Close()
        Me.Close()
    End Sub
End Class
