' Provides a hosted form, through IContainable, for sending a request: a category, a title, a
' description, the requester's email, extra details and an optional attached file. PerformLoad
' fills the category combo and clears the attachment. Choosing a category prefills or resets the
' title and description, and may fill in the email from the registered user. The host's accept
' runs PerformOK, which validates the fields and marks each problem through ErrorProvider1.
' updateSuiviSoft then copies the fields into m_CurrentSuiviSoft. Each field's change handler
' clears that field's error mark.
Imports galrarix.soltetia.CoreStd
Imports System.Text

Public Class CtrlMailBugTracking
    Implements IContainable

    ''' <summary>
    ''' Created once and returned by CustomEvents, so the host always gets the same instance.
    ''' </summary>
    Private myEvents As New ContainableEvents

    Public Property CurrentSuiviSoft As SuiviSoft
        Get
            Return m_CurrentSuiviSoft
        End Get
        Set(value As SuiviSoft)
            m_CurrentSuiviSoft = value
        End Set
    End Property

    Public Property CurrentUserRegister As UserRegister
        Get
            Return m_currentUserRegister
        End Get
        Set(value As UserRegister)
            m_currentUserRegister = value
        End Set
    End Property

    ''' <summary>
    ''' Gives the result of checkValues, so accept succeeds only when every check passes. It does
    ''' not copy the fields into the SuiviSoft; updateSuiviSoft does that.
    ''' </summary>
    Function PerformOK() As Boolean Implements IContainable.PerformOK

        If checkValues() Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Closing is never refused.
    ''' </summary>
    Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties

        Get
            ' A new ContainableProperties is built on each read, so the host's changes to it are
            ' not kept here.
            Dim myProperties = New ContainableProperties

            myProperties.Title = "Demande Licence / Demande amélioration / Signalement bug / Information diverse..."
            myProperties.BackColor = Color.Transparent

            myProperties.NoAcceptBouton = True
            myProperties.AcceptButtonText = "Envoyer"

            Return myProperties
        End Get

    End Property

    ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Function checkValues() As Boolean
        Dim lValues As Boolean = True

        ' VB's And does not short-circuit, so all four checks run and every invalid field is
        ' marked in one pass. For example, an empty title and an empty description are both
        ' flagged together.
        lValues = lValues And CheckCategorie() And CheckTitre() And CheckDescriptif() And CheckEmailDemandeur()
        ' CheckUserRegister runs only once the other fields are valid, so its message box never
        ' appears while simpler errors remain.
        If lValues Then
            lValues = lValues And CheckUserRegister()
        End If

        Return lValues

    End Function

    Private Function CheckCategorie() As Boolean
        Dim lValues As Boolean = True

        If CboCategorieSuiviSoft1.SelectedCategorieSuivi Is Nothing Then
            lValues = False
            ErrorProvider1.SetError(CboCategorieSuiviSoft1, "Le type de demande est obligatoire")
        End If

        Return lValues

    End Function

    Private Function CheckTitre() As Boolean
        Dim lValues As Boolean = True

        ' Only an exactly empty string is rejected; text made only of spaces passes.
        If txtTitre.Text = "" Then
            lValues = False
            ErrorProvider1.SetError(txtTitre, "Le titre est obligatoire")
        End If

        Return lValues
    End Function


    Private Function CheckDescriptif() As Boolean
        Dim lValues As Boolean = True

        If txtDescriptif.Text = "" Then
            lValues = False
            ErrorProvider1.SetError(txtDescriptif, "Le descriptif est obligatoire")
        End If

        Return lValues


    End Function

    ''' <summary>
    ''' An empty field gets the "required" error. Other text goes to the regex, and a match clears
    ''' any earlier mark.
    ''' </summary>
    Private Function CheckEmailDemandeur() As Boolean

        If txtDemandeurEmail.Text <> "" Then
            If CheckFormatEmail() Then
                ErrorProvider1.SetError(txtDemandeurEmail, String.Empty)
                Return True
            Else
                ErrorProvider1.SetError(txtDemandeurEmail, "Format email incorrect !")
                Return False
            End If
        Else
            ErrorProvider1.SetError(txtDemandeurEmail, "L'email est obligatoire !")
            Return False
        End If

    End Function


    Private Function CheckFormatEmail() As Boolean

        Dim myRegex As New System.Text.RegularExpressions.Regex("^[a-zA-Z0-9._%+-]+@[a-zA-Z0-9.-]+\.[a-zA-Z]{2,15}$")
        If (myRegex.IsMatch(txtDemandeurEmail.Text)) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Only category Id 5, the one the form fills as a licence request, needs a registered user
    ''' with IdUserRegister above 0. No category, or any other category, returns True.
    ''' </summary>
    Function CheckUserRegister() As Boolean

        Dim lValues As Boolean = True

        If (CboCategorieSuiviSoft1.SelectedCategorieSuivi IsNot Nothing) Then
            If (CboCategorieSuiviSoft1.SelectedCategorieSuivi.Id = 5) Then
                If (m_currentUserRegister IsNot Nothing AndAlso m_currentUserRegister.IdUserRegister > 0) Then
                    lValues = True

                Else
                    ErrorProvider1.SetError(txtDemandeurEmail, CStr("Format email incorrect !"))
                    MessageBox.Show("Il est obligatoire d'être enregistré pour faire une demande de licence ")
                    lValues = False
                End If
            End If
        End If


        Return lValues
    End Function


    Private Sub txtDemandeurEmail_TextChanged(sender As Object, e As EventArgs) Handles txtDemandeurEmail.TextChanged
        ErrorProvider1.SetError(txtDemandeurEmail, String.Empty)

    End Sub

    Private Sub CboCategorieSuiviSoft1_CategorieSuiviSelected(sender As Object, e As EventArgs) Handles CboCategorieSuiviSoft1.CategorieSuiviSelected
        ErrorProvider1.SetError(CboCategorieSuiviSoft1, String.Empty)

        ' Id 5 fills the licence text; any other choice clears the title, the description and the
        ' extra details, so switching category discards typed text.
        If CboCategorieSuiviSoft1.SelectedCategorieSuivi.Id = 5 Then
            RempliValeurDemandeLicence(True)
        Else
            RempliValeurDemandeLicence(False)
        End If
        ' The email is filled after the reset above, so a registered address is shown whichever
        ' category is picked.
        RempliChampsEmail()
        RempliChampsUtilisationLogiciel()

    End Sub

    Private Sub txtDescriptif_TextChanged(sender As Object, e As EventArgs) Handles txtDescriptif.TextChanged
        ErrorProvider1.SetError(txtDescriptif, String.Empty)
    End Sub

    Private Sub txtTitre_TextChanged(sender As Object, e As EventArgs) Handles txtTitre.TextChanged
        ErrorProvider1.SetError(txtTitre, String.Empty)
    End Sub

    ''' <summary>
    ''' The button caption follows the label, and btnJoindreFichier_Click reads that caption to
    ''' choose between clearing and browsing.
    ''' </summary>
    Private Sub lblNomFichierJoint_TextChanged(sender As Object, e As EventArgs) Handles lblNomFichierJoint.TextChanged
        If lblNomFichierJoint.Text <> String.Empty Then
            btnJoindreFichier.Text = "Effacer"
        Else
            btnJoindreFichier.Text = "Joindre un fichier"
        End If
    End Sub

    ''' <summary>
    ''' Must run before the form is used so the combo has items. Clearing the label also resets the
    ''' button caption through lblNomFichierJoint_TextChanged.
    ''' </summary>
    Public Sub PerformLoad()
        CboCategorieSuiviSoft1.ShowElementAucun = False
        CboCategorieSuiviSoft1.ShowCategorieSuivis()

        lblNomFichierJoint.Text = String.Empty


        OpenFileDialog1.Multiselect = False

    End Sub

    Public Sub updateSuiviSoft()
        ' With no SuiviSoft supplied, a new one with Id 0 is created.
        If m_CurrentSuiviSoft Is Nothing Then
            m_CurrentSuiviSoft = New SuiviSoft
            m_CurrentSuiviSoft.Id = 0
        End If


        If CboCategorieSuiviSoft1.SelectedCategorieSuivi IsNot Nothing Then
            ' The category is copied only when one is selected; otherwise the object keeps its
            ' previous value.
            m_CurrentSuiviSoft.Categorie = CShort(CboCategorieSuiviSoft1.SelectedCategorieSuivi.Id)
        End If

        m_CurrentSuiviSoft.DemandeurEmail = txtDemandeurEmail.Text
        m_CurrentSuiviSoft.DemandeurinfosComplement = txtDemandeurInfosCompl.Text
        ' DateSaisie is reset to the current time on every call.
        m_CurrentSuiviSoft.DateSaisie = DateTime.Now
        m_CurrentSuiviSoft.Libelle = txtTitre.Text
        m_CurrentSuiviSoft.Descriptif = txtDescriptif.Text


        ' The path is written only when a file is attached, so an existing SuiviSoft keeps any
        ' earlier path when the label is empty.
        If lblNomFichierJoint.Text <> String.Empty Then
            m_CurrentSuiviSoft.CheminFicherJoint = lblNomFichierJoint.Text
        End If

    End Sub


    Private Sub btnJoindreFichier_Click(sender As Object, e As EventArgs) Handles btnJoindreFichier.Click
        ' The "Effacer" caption means a file is attached, so this click removes it instead of
        ' browsing.
        If btnJoindreFichier.Text = "Effacer" Then
            lblNomFichierJoint.Text = String.Empty
        Else
            If OpenFileDialog1.ShowDialog() = DialogResult.OK AndAlso Not (OpenFileDialog1.FileName Is Nothing) Then
                lblNomFichierJoint.Text = OpenFileDialog1.FileName
            Else
                ' Cancelling the dialog also leaves no file attached.
                lblNomFichierJoint.Text = String.Empty

            End If
        End If
    End Sub


    Private m_CurrentSuiviSoft As SuiviSoft
    Private m_currentUserRegister As galrarix.soltetia.CoreStd.UserRegister

#Region "CLE LICENCE"

    Private Sub RempliValeurDemandeLicence(ByVal _val As Boolean)
        ' True writes fixed licence text and disables the description box so it cannot be edited.
        ' The Return skips the reset branch and leaves txtDemandeurInfosCompl as it was.
        If _val Then

            Me.ToolTip1.AutoPopDelay = 0

            Dim stDescriptif As StringBuilder
            stDescriptif = New StringBuilder

            stDescriptif.AppendLine()
            stDescriptif.AppendLine("La licence professionnelle permet une utilisation complète des fonctionnalités de LocaPlanning. Sans cette licence, certaines fonctionnalités ne sont pas accessibles.")
            stDescriptif.AppendLine()
            stDescriptif.AppendLine("Vous trouverez le tarif de la licence professionnelle sur le site internet du logiciel http://www.produit-logiciel.example")
            stDescriptif.AppendLine()
            stDescriptif.AppendLine("La licence professionnelle à une durée de validité de 1 an et est à acheter par utilisateur")
            stDescriptif.AppendLine()
            stDescriptif.AppendLine("En cas de demande de licence, merci d'indiquer le nombre d'utilisateur souhaité ainsi que vos coordonées, un devis vous sera envoyé par email")
            stDescriptif.AppendLine()

            stDescriptif.AppendLine("Pour un processus plus rapide, vous pouvez acheter directement votre licence sur le site internet du logiciel http://www.produit-logiciel.example .")
            ' Append rather than AppendLine, so the final AppendLine ends this sentence.
            stDescriptif.Append("Votre licence sera activée dans un délai de 24H à compter de la réception du paiement")

            stDescriptif.AppendLine()

            txtTitre.Text = "Demande clé de licence professionnelle valable 1 an"
            lblDescriptif.Text = "Explication sur la licence pro"

            txtDescriptif.Text = stDescriptif.ToString()

            txtDescriptif.Enabled = False

            Return

        Else

            ' Restores the default behaviour: empty title and description, normal label, editable
            ' box and cleared extra details.
            Me.ToolTip1.AutoPopDelay = 5000


            txtTitre.Text = ""
            lblDescriptif.Text = "Descriptif"

            txtDescriptif.Text = ""
            txtDescriptif.Enabled = True

            txtDemandeurInfosCompl.Text = ""
        End If

    End Sub


    Private Sub RempliChampsEmail()
        ' Only overwrites the email when the registered user has a non-empty Email1; otherwise the
        ' typed address stays.
        If m_currentUserRegister IsNot Nothing AndAlso m_currentUserRegister.Email1 <> "" Then
            txtDemandeurEmail.Text = m_currentUserRegister.Email1
        End If

    End Sub

    Private Sub RempliChampsUtilisationLogiciel()

    End Sub

#End Region


End Class
