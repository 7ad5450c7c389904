' Builds an HTML newsletter from a chosen content file and an optional CSS file, then sends it by
' SMTP to the address typed in the form. The two browse buttons fill the path text boxes, and the
' HTML builders later read those paths straight from the controls. CreateEmail joins the
' CreateHtml4 pieces in a fixed order: head opening, title, style, head closing, body opening with
' a hidden image, content, and an unsubscribe link with the closing tags. SendEmail hands the
' result to EmailHelper, and a separate button fills the recipient list box with three sample
' subscribers.
Imports galrarix.soltetia.CoreStd
Imports System.Windows.Forms
Imports System.Text
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls

Public Class CtrlMailingWpf


    ''' <summary>
    ''' Uses the Windows Forms file dialog, so on cancel the CSS path box keeps its previous value.
    ''' </summary>
    Private Sub btnPathCssFile_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnPathCss.Click

        Dim _ofd As New OpenFileDialog
        Dim _dlg As DialogResult = _ofd.ShowDialog

        If _dlg = Forms.DialogResult.OK Then
            txtPathCssFile.Text = _ofd.FileName
        End If

    End Sub
    Private Sub btnPathContenuMail_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnPathContenuMail.Click

        Dim _ofd As New OpenFileDialog
        Dim _dlg As DialogResult = _ofd.ShowDialog

        If _dlg = Forms.DialogResult.OK Then
            txtPathContentMail.Text = _ofd.FileName
        End If

    End Sub
    ''' <summary>
    ''' If CreateEmail returns Nothing because the content file is missing, the click ends without
    ''' any message. Otherwise one of two message boxes reports the Boolean returned by SendEmail.
    ''' </summary>
    Private Sub btnSendNewsletter_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)

        Dim _mail As Email
        _mail = CreateEmail()
        If _mail IsNot Nothing Then
            If SendEmail(_mail) Then
                Forms.MessageBox.Show("Newsletter envoyée avec succès")
            Else
                Forms.MessageBox.Show("erreur envoi mail")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns Nothing unless the content path names an existing file, while the CSS file stays
    ''' optional.
    ''' </summary>
    Private Function CreateEmail() As Email

        If File.Exists(txtPathContentMail.Text) Then
            ' voir si le fichier existe
        Else
            Return Nothing
        End If

        Dim _TopHeader As String = CreateHtml4TopHeader()
        Dim _HeaderTitle As String = CreateHtml4HeaderTitle("<title>LocaPlanning - Logiciel Gratuit de Plannification, Reservation et Gestion de Location</title>")
        Dim _HeaderStyle As String = CreateHtml4HeaderStyle()
        Dim _BottomHeader As String = CreateHtml4BottomHeader()

        Dim _TopBody As String = CreateHtml4TopBody(String.Empty, String.Empty)
        Dim _MiddleBody As String = CreateHtml4Body()
        Dim _BottomBody As String = CreateHtml4BottomBody(String.Empty)

        ' The order matters because each piece opens or closes tags the next one relies on. For
        ' example, the style block must come before the closing head tag to stay inside the head.
        Dim _htmlTotal As String = _TopHeader & _HeaderTitle & _HeaderStyle & _BottomHeader & _TopBody & _MiddleBody & _BottomBody

        Dim _mail As New Email
        ' This ServeurSmtp is created only to read its login, which becomes the sender address.
        ' SendEmail builds its own instance for the actual send.
        Dim _smtp As New ServeurSmtp
        _mail.Expediteur = _smtp.SmtpLogin
        ' Only one recipient is added, taken verbatim from the text box. The list box filled by
        ' btnLoadTestList_Click is not read on this path.
        _mail.lstDestinataires.Add(txtToEmail.Text)
        _mail.Sujet = "NewsLetter LocaPlanning"
        _mail.Corps = _htmlTotal

        Return _mail

    End Function
    Private Function SendEmail(ByVal _mail As Email) As Boolean

        Dim _smtp As New ServeurSmtp
        Dim _helper As New EmailHelper
        Return _helper.EnvoiEmail(_mail, _smtp)

    End Function


    Private Function CreateHtml4TopHeader() As String

        Dim _strBuilder As New StringBuilder

        _strBuilder.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Strict//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-strict.dtd"">")
        _strBuilder.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        _strBuilder.Append("<head>")
        _strBuilder.Append("<meta http-equiv=""Content-Type"" content=""text/html; charset=UTF-8"">")
        _strBuilder.Append("<meta name=""viewport"" content=""width=device-width, initial-scale=1.0"">")

        Return _strBuilder.ToString

    End Function
    Private Function CreateHtml4HeaderTitle(ByVal _title As String) As String

        Dim _strBuilder As New StringBuilder

        _strBuilder.Append(_title)

        Return _strBuilder.ToString

    End Function
    Private Function CreateHtml4HeaderStyle() As String

        Dim _strBuilder As New StringBuilder

        _strBuilder.Append("<style>")
        ' An empty or nonexistent CSS path gives an empty style element rather than an error.
        If txtPathCssFile.Text <> "" Then
            If File.Exists(txtPathCssFile.Text) Then
                _strBuilder.Append(File.ReadAllText(txtPathCssFile.Text))
            End If
        End If

        _strBuilder.Append("</style>")
        Return _strBuilder.ToString

    End Function
    Private Function CreateHtml4BottomHeader() As String

        Dim _strBuilder As New StringBuilder

        _strBuilder.Append("</head>")

        Return _strBuilder.ToString

    End Function

    Private Function CreateHtml4TopBody(ByVal _BaliseBodyCssArgument As String, ByVal _argUserRegisterForLienImg As String) As String

        ' The argument is overwritten here, so the body tag carries these zero-margin attributes
        ' whatever the caller passed.
        _BaliseBodyCssArgument = "leftmargin=""0"" marginwidth=""0"" topmargin=""0"" marginheight=""0"" offset=""0"""

        Dim _strBuilder As New StringBuilder

        If _BaliseBodyCssArgument <> "" Then
            _strBuilder.Append("<body " & _BaliseBodyCssArgument & ">")
        Else
            _strBuilder.Append("<body>")
        End If
        _strBuilder.AppendLine()

        ' Adds a hidden one-pixel image whose address ends with the second argument as its query
        ' string. CreateEmail passes an empty string, so that query part is empty.
        _strBuilder.Append("<img src=""http://www.newsletter-site.example/mailing/openmail.php?" & _argUserRegisterForLienImg & """ style=""width:1px;height:1px;display:none;"">")
        _strBuilder.AppendLine()


        Return _strBuilder.ToString

    End Function
    Private Function CreateHtml4Body() As String

        Dim _strBuilder As New StringBuilder

        ' Reads the whole content file as the body. CreateEmail has already required the file to
        ' exist, and if it is missing these checks leave the body empty.
        If txtPathContentMail.Text <> "" Then
            If File.Exists(txtPathContentMail.Text) Then
                _strBuilder.Append(File.ReadAllText(txtPathContentMail.Text))
            End If
        End If

        _strBuilder.Append("")

        Return _strBuilder.ToString

    End Function
    Private Function CreateHtml4BottomBody(_argUserRegisterForLienImg As String) As String

        Dim _strBuilder As New StringBuilder

        ' Adds an unsubscribe link whose query string is the argument, which is empty when called
        ' from CreateEmail. It then closes body and html, ending the document that
        ' CreateHtml4TopHeader opened.
        _strBuilder.Append("<br /><a class=""utilityLink"" href=""http://www.newsletter-site.example/mailing/unscribe.php?" & _argUserRegisterForLienImg & """ target=""_blank"">se desinscrire</a><br />")
        _strBuilder.Append("</body></html>")

        Return _strBuilder.ToString

    End Function

    Private Sub ComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)

    End Sub

    Private Sub btnLoadTestList_Click(sender As Object, e As RoutedEventArgs) Handles btnLoadTestList.Click

        ' Builds three fixed sample subscribers with ids 1 to 3 and client id 0, and binds them as
        ' the list box's ItemsSource, replacing whatever was bound before.
        Dim _list As New MailingSuscriberList
        Dim _suscriber1 As New MailingSuscriber
        _suscriber1.IdSuscriber = 1
        _suscriber1.AdresseEmail = "abonne.un@mail-test.example"
        _suscriber1.IdClient = 0

        Dim _suscriber2 As New MailingSuscriber
        _suscriber2.IdSuscriber = 2
        _suscriber2.AdresseEmail = "abonne.deux@mail-test.example"
        _suscriber2.IdClient = 0

        Dim _suscriber3 As New MailingSuscriber
        _suscriber3.IdSuscriber = 3
        _suscriber3.AdresseEmail = "abonne.trois@mail-test.example"
        _suscriber3.IdClient = 0

        _list.Add(_suscriber1)
        _list.Add(_suscriber2)
        _list.Add(_suscriber3)

        lstEmailDestinataires.ItemsSource = _list


    End Sub
End Class
