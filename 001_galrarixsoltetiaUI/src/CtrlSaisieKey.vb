' Implements a user control for entering and checking a software licence key inside a host that
' drives it through IContainable. The host validates it with PerformOK and reads its presentation
' settings from Properties and CustomEvents. The key is copied from the text box into the
' installer parameters by updateLicence, and ShowLicence reports the remaining days for the
' licence held in the application context. The control can also build and send a licence email
' through a shared EmailHelper, and build card-payment details for a licence purchase.
Imports galrarix.soltetia.UiLibForm


''' <summary>
'''   Contrôle de saisie des paramètres de installation du logiciel
''' </summary>
''' <remarks>
''' Gestion de la licence.
'''   <ul>
'''   <li>Mise en évidence des erreurs avec le provider d'erreur</li>
'''   <li>transfert du des valeurs saisies vers la classe métier si submit = true</li>
'''   </ul>
''' </remarks>
Public Class CtrlSaisieKey
    Implements IContainable

#Region "Membres prives"

    ''' <summary>
    ''' One instance is created with the control, and CustomEvents hands back that same object on
    ''' every read.
    ''' </summary>
    Private myEvents As New galrarix.soltetia.UiLibForm.ContainableEvents

    Public Event BoutonDemandeLicenceClicked As EventHandler

    ''' <summary>
    ''' Service installeur
    ''' </summary>
    ''' <remarks></remarks>
    Private svcInstall As galrarix.soltetia.ServiceStd.IServiceInstaller

    ''' <summary>
    ''' Filled from the same factory method as svcInstall; this reference is the one used to load
    ''' installer parameters.
    ''' </summary>
    Private svcParam As galrarix.soltetia.ServiceStd.IServiceInstaller

    Private svcPaiementBase As galrarix.soltetia.ServiceStd.IServicePaiementBase

    Private nbJourValiditeLicence As Integer = 0

    ''' <summary>
    ''' Shared by the email methods, which use it to get the signature and to send the message.
    ''' </summary>
    Private mailHelper As New EmailHelper()

#End Region '"Membres prives"

#Region "Membres prives WPF"

    ''' <summary>
    '''  Param installeur
    ''' </summary>
    ''' <remarks></remarks>
    Private m_CurrentInstallerParam As galrarix.soltetia.CoreStd.InstallerParam

    ''' <summary>
    ''' Param application courant
    ''' </summary>
    ''' <remarks></remarks>
    Private m_AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral

#End Region

#Region "Proprietes WPF"

    ''' <summary>
    ''' Param installeur
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Reçoit la clé de licence</remarks>
    Public Property CurrentInstallerParam() As galrarix.soltetia.CoreStd.InstallerParam
        Get
            ' Stays Nothing until the host sets it or installer parameters are loaded, and
            ' updateLicence throws while it is Nothing.
            Return m_CurrentInstallerParam
        End Get
        Set(ByVal Value As galrarix.soltetia.CoreStd.InstallerParam)
            m_CurrentInstallerParam = Value
        End Set
    End Property

    ''' <summary>
    ''' Param appliclation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AppContext() As galrarix.soltetia.CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal Value As galrarix.soltetia.CoreStd.ParametrageGeneral)
            ' Must be set before ShowLicence or CreateInfosPaiement runs, since both read it
            ' without a null check.
            m_AppContext = Value
        End Set
    End Property
#End Region


#Region "Methodes Metier interface x IContainable "
    ''' <summary>
    ''' Fonction qui test si les données saisies sont bonnes avant l'envoi vers la classe métier
    ''' </summary>
    ''' <remarks></remarks>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        ' Validation goes through checkValues, which for now comes down to CheckLicence, so this
        ' returns True.
        If checkValues() Then
            Return True
        Else
            Return False
        End If


    End Function

    Public Function PerformClosing() As Boolean Implements galrarix.soltetia.UiLibForm.IContainable.PerformClosing
        ' Closing is never refused by this control.
        Return True
    End Function

    Public ReadOnly Property Properties() As galrarix.soltetia.UiLibForm.ContainableProperties Implements IContainable.Properties
        Get
            ' Builds a new settings object on every read; NoAcceptBouton set to True tells the
            ' host not to show its accept button for this control.
            Return New galrarix.soltetia.UiLibForm.ContainableProperties With {.Title = "Licence...", .BackColor = Color.Transparent, .NoAcceptBouton = True}
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property

#End Region


#Region "Constructeur "

    ''' <summary>
    ''' Constructeur 
    ''' 
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

        Me.svcInstall = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceInstaller
        ' Both installer service references are created here, before any method that uses them can
        ' run.
        Me.svcParam = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceInstaller
        Me.svcPaiementBase = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServicePaiementBase


    End Sub

#End Region

#Region "Methodes PRIVEES "


    ''' <summary>
    ''' Recup le paramg installeur
    ''' 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChercheInstallerParam()

        ' Replaces the current installer parameters with the record the installer service returns
        ' for the identifier 1.
        m_CurrentInstallerParam = svcParam.GetInstallerParam(1)


    End Sub


    Public Function checkValues() As Boolean


        Dim Ok As Boolean = True


        ' Uses And rather than AndAlso, so every check placed here runs even after one fails, and
        ' Ok stays True only if all of them pass.
        Ok = Ok And CheckLicence()

        Return Ok

    End Function

    Public Function CheckLicence() As Boolean

        ' Returns True unconditionally, so licence entry never blocks PerformOK.
        Return True
    End Function


#End Region

#Region "Methodes PROTECTED (virtuelle) "

#End Region

#Region "Methodes Metier "
    Public Sub PerformLoad()

    End Sub

    Private Sub txtLicence_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Clears any error mark on the licence box as soon as its text changes.
        ErrorProvider1.SetError(Me.txtLicence, String.Empty)
    End Sub

#End Region


    Private Sub CtrlControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Puts the focus in the licence box when the control loads, so the user can type the key
        ' at once.
        Me.txtLicence.Select()
    End Sub

    Public Sub ShowLicence()

        Dim LicenceValide As Boolean = False
        Dim NbJours As Integer = 0

        'verif la synatxe de la licence avant affichage du nb de jours
        If m_AppContext.CurrentUserRegister IsNot Nothing AndAlso m_AppContext.CurrentUserRegister.Licence IsNot Nothing Then
            ' Remaining days are only asked for once the key passes the syntax check. A key that
            ' fails the check leaves NbJours at 0 and falls to the invalid message.
            If svcInstall.VerifSyntaxeLicence(m_AppContext.CurrentUserRegister.Licence) Then
                NbJours = svcInstall.GetNbJoursLicenceRestant(m_AppContext.CurrentUserRegister.Licence)
                ' Only a positive count counts as valid. For example, 30 remaining days makes the
                ' label show its current text followed by "30 jours", while 0 or a negative count
                ' gives the red message.
                If NbJours > 0 Then
                    LicenceValide = True
                End If
            End If
        End If

        If LicenceValide AndAlso NbJours > 0 Then
            Me.lblNbJourLicenceValide.Visible = True
            ' The day count is appended to the label's existing text, which serves as the prefix.
            Me.lblNbJourLicenceValide.Text = Me.lblNbJourLicenceValide.Text & (NbJours).ToString & " jours"
        Else
            Me.lblNbJourLicenceValide.Visible = True
            Me.lblNbJourLicenceValide.Text = "Votre licence n'est plus valide, merci de la renouveler."

            lblNbJourLicenceValide.ForeColor = System.Drawing.Color.Red
        End If
    End Sub

    Public Sub updateLicence()
        If m_CurrentInstallerParam Is Nothing Then
            ' Throws before any change, so the key is only stored when installer parameters are
            ' already present.
            Throw New NullReferenceException("Erreur enregistrement licence,merci de contacter l'assistance technique ")
        End If

        ' Copies the typed text as it is, with no syntax check here.
        m_CurrentInstallerParam.Key = Me.txtLicence.Text
    End Sub

    Private Sub btnDemandeLicence_MouseHover(sender As Object, e As EventArgs) Handles btnDemandeLicence.MouseHover
        Me.btnDemandeLicence.Cursor = Cursors.Hand
    End Sub

    Private Sub btnDemandeLicence_Click(sender As Object, e As EventArgs) Handles btnDemandeLicence.Click
        ' Opens the licence request screen through the main MDI window.
        MDIPrincipal.AfficheDemandeLicence()
    End Sub

    Private Sub btnAchatLicence_Click(sender As Object, e As EventArgs) Handles btnAchatLicence.Click
        ' Opens the purchase page in the default browser through the shell.
        Process.Start("https://www.editeur-logiciel.example/locaplanning-licence-et-tarifs/")

    End Sub

    ''' <summary>
    ''' Fonction de creation et envoie l'email de licence
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateAndEnvoiLicenceParEmail() As Integer

        Dim email As galrarix.soltetia.CoreStd.Email = CreateEmailEnvoiLicence()
        ' Builds the message and then sends it, with the send result passed on to nothing.
        EnvoiLicenceParEmail(email)

    End Function


    Public Function CreateEmailEnvoiLicence() As galrarix.soltetia.CoreStd.Email

        Dim serveurSmtp As New galrarix.soltetia.CoreStd.ServeurSmtp
        Dim email As New galrarix.soltetia.CoreStd.Email

        ' The sender is the login of a freshly created SMTP server configuration.
        email.Expediteur = serveurSmtp.SmtpLogin

        email.lstDestinataires.Add("jean.martin@fournisseur.example")
        email.lstDestinataires.Add("jean.martin@messagerie.example")

        email.Sujet = "LocaPlanning - Votre Licence Professionnelle"

        ' The body is plain text mixed with HTML break tags, and the signature is added after it
        ' below.
        email.Corps = CreateCorpsEmail()


        ''signature
        email.Signature = mailHelper.GetMailSignature()
        ' The signature is kept in its own field and also added at the end of the body, so the
        ' message sent carries it in the body.
        email.Corps = email.Corps & email.Signature

        Return email
    End Function


    Public Function CreateCorpsEmail() As String
        Dim Message As New System.Text.StringBuilder

        Message.Append("Bonjour")
        Message.AppendLine()
        Message.AppendLine()
        ' Every paragraph ends with both newlines and br tags, so the layout holds whether the
        ' mail is read as text or HTML.
        Message.AppendLine("<br/><br/>")


        Message.Append("Nous avons le plaisir de vous faire parvenir votre Licence LocaPlanning")
        Message.AppendLine()
        Message.AppendLine()
        Message.AppendLine("<br/><br/>")


        Message.Append("XX-XXXX-DDDD-JJJ-XX")
        Message.AppendLine()
        Message.AppendLine()
        Message.AppendLine("<br/><br/>")


        Message.Append("Cette licence a une durée de validité de 1 an")
        Message.AppendLine()
        Message.AppendLine("<br/>")


        Message.Append("Si une licence en encore cours de validité dans le logiciel, la licence présente dans le logiciel sera prolongée d'une année.")
        Message.AppendLine()
        Message.AppendLine()
        Message.AppendLine("<br/><br/>")


        Message.Append("Merci de votre confiance")
        Message.AppendLine()
        Message.AppendLine()
        Message.AppendLine("<br/><br/>")

        Message.AppendLine("Cordialement,")
        Message.AppendLine("L'equipe de developpement LocaPlanning")
        Message.AppendLine()

        Return Message.ToString
    End Function

    ''' <summary>
    ''' envoi de la product key par email
    ''' </summary>
    ''' <param name="_email"></param>
    ''' <returns></returns>
    ''' <remarks>methode non Transaction </remarks>
    Public Function EnvoiLicenceParEmail(ByVal _email As galrarix.soltetia.CoreStd.Email) As Boolean


        ' Each send uses a new SMTP server configuration, and the helper's result is returned to
        ' the caller.
        Dim serveurSmtp As New galrarix.soltetia.CoreStd.ServeurSmtp()
        Return mailHelper.EnvoiEmail(_email, serveurSmtp)

    End Function


#Region "Paiement "

    ''' <summary>
    '''Creation de toutes les infos necessaires au paiementCB
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CreateInfosPaiement() As galrarix.soltetia.coreStd.PaiementDetail


        ' Builds a single-article card payment with a fixed billing address.
        Dim PaiementInfo As New galrarix.soltetia.CoreStd.PaiementDetail

        'adresse facturation
        Dim Adresse As New galrarix.soltetia.CoreStd.Adresse

        Adresse.Nom = "Martin"
        Adresse.Prenom = "Jean"
        Adresse.AdresseLigne1 = "Rue des Exemples"
        Adresse.CodePostal = "00000"
        Adresse.Ville = "VILLE EXEMPLE"


        Dim articleAcheter As New galrarix.soltetia.coreStd.ArticleAcheter

        articleAcheter.Libelle = "Licence Professionnelle LocaPlanning"
        articleAcheter.Qty = 1
        articleAcheter.MontantUnitaire = 250D

        articleAcheter.FraisTva = 505
        articleAcheter.FraisExpedition = 0

        ' The total is the sum of the three amounts, with no multiplication by Qty. For example,
        ' 250 + 0 + 505 gives 755.
        articleAcheter.MotantTotal = articleAcheter.MontantUnitaire + articleAcheter.FraisExpedition + articleAcheter.FraisTva

        PaiementInfo.LstArticlesAcheter.Add(articleAcheter)

        PaiementInfo.Libelle = "Licence Professionnelle LocaPlanning"
        PaiementInfo.adressefacturation = Adresse
        ' The payment currency comes from the application context, which must already be set.
        PaiementInfo.IdDevisePaiement = Me.AppContext.Devise
        PaiementInfo.MethodePaiement = galrarix.soltetia.CoreStd.PaiementMethodeEnum.CB

        Return PaiementInfo

    End Function


#End Region

End Class
