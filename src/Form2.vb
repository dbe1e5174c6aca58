' Bug-report window that mails a message with optional file attachments. Button1 lets the user
' pick one file into TextBox4. Button2 passes the sender address, subject, body and that
' attachment text to SendMail, together with a fixed recipient and SMTP server. SendMail builds a
' System.Web.Mail message, steps a progress bar while sending and clears the report fields once
' the mail goes out.
Imports System.Drawing
Imports System.Windows.Forms

Public Class Form2

    ''' <summary>
    ''' Falls back to the default icon when favicon.ico is missing or unreadable.
    ''' </summary>
    Private Sub Form2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Dim icon As New Icon(Application.StartupPath & "\poze\favicon.ico")
            Me.Icon = icon
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Try
            Dim answer As DialogResult = OpenFileDialog1.ShowDialog()
            OpenFileDialog1.InitialDirectory = ("C:\")
            OpenFileDialog1.Multiselect = False

            ' Cancel leaves the text box as it was.
            If answer = DialogResult.OK Then TextBox4.Text = OpenFileDialog1.FileName
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends one message; strAttachments holds file paths separated by ';', and an empty
    ''' strAttachments adds no attachment.
    ''' </summary>
    Sub SendMail(ByVal strFrom As String, _
             ByVal strTo As String, _
            ByVal strCC As String, _
            ByVal strSubject As String, _
            ByVal strBody As String, _
            ByVal strAttachments As String, _
            ByVal strSMTPServer As String)


        Try
            'Updating the progress bar
            ProgressBar1.Visible = True
            ProgressBar1.Value = 10
            Dim mailMSG As New System.Web.Mail.MailMessage
            With mailMSG

                .From = strFrom
                .To = strTo
                .Subject = strSubject
                .Body = strBody
                .Cc = strCC

                If strAttachments.Equals(String.Empty) = False Then
                    ' Each entry is trimmed, so "a.txt; b.txt" attaches both files; an entry left
                    ' empty, as after a trailing ';', is still passed to MailAttachment.
                    Dim attachments As String() = strAttachments.Split(New Char() {";"c})
                    For Each attachment As String In attachments
                        .Attachments.Add(New Web.Mail.MailAttachment(attachment.Trim))
                    Next attachment
                End If

            End With
            ProgressBar1.Value = 40
            ' SmtpServer is a shared setting, so the server set here stays in force for later
            ' sends; an empty argument keeps whatever was set before.
            If strSMTPServer.Equals(String.Empty) = False Then
                'Set mail server 
                System.Web.Mail.SmtpMail.SmtpServer = strSMTPServer
            End If
            ProgressBar1.Value = 80
            'Send e-mail message 
            System.Web.Mail.SmtpMail.Send(mailMSG)
            ProgressBar1.Value = 100
            MsgBox("E-mail sent")
            ProgressBar1.Visible = False
            ' Only subject, body and attachment are cleared; the sender address in TextBox1 stays
            ' for the next report.
            TextBox2.Text = Nothing
            TextBox3.Text = Nothing
            TextBox4.Text = Nothing

        Catch ex As Exception
            ' Every failure shows this message with its cause.
            MsgBox("The e-mail could not be sent: " & ex.Message)
            ProgressBar1.Visible = False
        End Try

    End Sub

   

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        SendMail(TextBox1.Text, _
        "bugreports@reports.example", _
        "", _
         TextBox2.Text, _
         TextBox3.Text, _
        TextBox4.Text, _
        "mail.reports.example")
        'webserver
    End Sub

End Class
