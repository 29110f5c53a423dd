<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.custnumbox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.passbox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.reciptbox = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.timebox = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.daybox = New System.Windows.Forms.TextBox
        Me.savebutton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Customer number"
        '
        'custnumbox
        '
        Me.custnumbox.Location = New System.Drawing.Point(150, 15)
        Me.custnumbox.Name = "custnumbox"
        Me.custnumbox.Size = New System.Drawing.Size(160, 20)
        Me.custnumbox.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Password"
        '
        'passbox
        '
        Me.passbox.Location = New System.Drawing.Point(150, 45)
        Me.passbox.Name = "passbox"
        Me.passbox.Size = New System.Drawing.Size(160, 20)
        Me.passbox.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Recipient"
        '
        'reciptbox
        '
        Me.reciptbox.Location = New System.Drawing.Point(150, 75)
        Me.reciptbox.Name = "reciptbox"
        Me.reciptbox.Size = New System.Drawing.Size(160, 20)
        Me.reciptbox.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Backup time (HH:mm)"
        '
        'timebox
        '
        Me.timebox.Location = New System.Drawing.Point(150, 105)
        Me.timebox.Name = "timebox"
        Me.timebox.Size = New System.Drawing.Size(160, 20)
        Me.timebox.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Backup day (e.g. Monday)"
        '
        'daybox
        '
        Me.daybox.Location = New System.Drawing.Point(150, 135)
        Me.daybox.Name = "daybox"
        Me.daybox.Size = New System.Drawing.Size(160, 20)
        Me.daybox.TabIndex = 4
        '
        'savebutton
        '
        Me.savebutton.Location = New System.Drawing.Point(235, 165)
        Me.savebutton.Name = "savebutton"
        Me.savebutton.Size = New System.Drawing.Size(75, 23)
        Me.savebutton.TabIndex = 5
        Me.savebutton.Text = "Save"
        Me.savebutton.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 200)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.custnumbox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.passbox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.reciptbox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.timebox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.daybox)
        Me.Controls.Add(Me.savebutton)
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Setup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents custnumbox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents passbox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents reciptbox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents timebox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents daybox As System.Windows.Forms.TextBox
    Friend WithEvents savebutton As System.Windows.Forms.Button
End Class
