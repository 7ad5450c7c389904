Imports galrarix.soltetia.CoreStd
Imports System.IO
Imports System.Net.Mail
Imports System.Text

Public Class EmailHelper

    ''' <summary>
    ''' Returns True only after Send completes. It returns False if building or sending the message
    ''' throws, and also when the email is Nothing or has no recipients, in which case nothing is
    ''' attempted.
    ''' </summary>
    Public Function EnvoiEmail(ByVal _email As Email, ByVal _smtp As ServeurSmtp) As Boolean

        Dim result As Boolean
        If _email IsNot Nothing AndAlso _email.lstDestinataires IsNot Nothing AndAlso _email.lstDestinataires.Count > 0 Then
            Try

                ' The Using block disposes the message, and with it the attachments opened from
                ' disk, once sending finishes or fails.
                Using mail As New MailMessage()
                Dim fromAddress As New MailAddress(_email.Expediteur)
                mail.From = fromAddress

                Dim toAdresse As MailAddress
                ' Each recipient string is parsed by MailAddress; one invalid address throws and
                ' the whole send returns False.
                For Each toAdresseString As String In _email.lstDestinataires
                    toAdresse = New MailAddress(toAdresseString)
                    mail.To.Add(toAdresse)
                Next

                mail.Subject = _email.Sujet
                ' The body is sent as HTML, so markup in Corps such as the <br/> tags from
                ' GetMailSignature renders.
                mail.IsBodyHtml = True
                mail.Body = _email.Corps

                'File attachment
                If _email.CheminFichierJoint IsNot Nothing AndAlso _email.CheminFichierJoint.Count > 0 Then

                    For Each cheminFichier As String In _email.CheminFichierJoint
                        ' Empty or nonexistent paths are skipped, so a missing attachment does not
                        ' stop the mail.
                        If cheminFichier <> String.Empty AndAlso File.Exists(cheminFichier) Then
                            mail.Attachments.Add(New Attachment(cheminFichier))
                        End If
                    Next


                End If

                ' The port is converted with CInt, SSL is always enabled, and the login and
                ' password come from the ServeurSmtp object.
                Using smtpClient As New SmtpClient(_smtp.SmtpHost, CInt(_smtp.SmtpPort))
                smtpClient.EnableSsl = True
                smtpClient.Credentials = New System.Net.NetworkCredential(_smtp.SmtpLogin, _smtp.SmtpPassword)

                smtpClient.Send(mail)
                result = True
                End Using
                End Using

            Catch ex As Exception
                result = False
            End Try
        Else
            'Pas d'email à envoyer
        End If
        Return result
    End Function

    ''' <summary>
    ''' Builds an HTML footer. Under HTML rendering the AppendLine newlines collapse, so the visible
    ''' spacing comes only from the &lt;br/&gt; tags.
    ''' </summary>
    Public Function GetMailSignature() As String
        Dim sb As New StringBuilder
        sb.AppendLine()
        sb.AppendLine()

        sb.AppendLine("<br/><br/>")

        sb.Append("-----------------R-E-N-T-A-L-D-E-S-K------------------------------")
        sb.AppendLine()
        sb.AppendLine()

        sb.AppendLine("<br/><br/>")

        sb.Append("N'hesitez pas à venir visiter le site Internet de ElteRia  : http://www.rental-desk.example")
        sb.AppendLine()
        sb.AppendLine()

        sb.AppendLine("<br/><br/>")

        sb.Append("Suiver ElteRia sur FaceBook : https://www.facebook.com/rentaldesk")
        sb.AppendLine()
        sb.AppendLine()

        Return sb.ToString()
    End Function

End Class
