' Hosts the general settings screen: it loads one ParametrageGeneral object, spreads its values
' over several child editor controls, checks the edited values and writes them back to the object
' and to the services. PerformLoad fetches the settings through the helper and records the pro
' authorisation in m_vProOk, which the Show methods read, so PerformLoad must run before
' ShowAppContext. CheckValues, called through PerformOK, marks bad fields on ErrorProvider1, and
' the change handlers clear those marks as the user edits. UpdateAppContext is a separate public
' step that copies the screen back into m_AppContext and saves the client, generic item labels,
' displayed groups and item order through their services.
Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports System.Text.RegularExpressions
Imports System.IO

''' <summary>
''' IContainable members give a hosting container a title, button options, OK and closing hooks and
''' a shared custom events object.
''' </summary>
Public Class CtrlOngletParametrageGeneral
    Inherits System.Windows.Forms.UserControl
    Implements IContainable


#Region "EventHander"

    ''' <summary>
    ''' Raised by UpdateGenericItem only after the generic item labels were saved and reloaded, with
    ''' this control as sender and Nothing as event arguments.
    ''' </summary>
    Public Event GenericItemChanged As EventHandler

#End Region

#Region "Fields"

    ''' <summary>
    ''' Created once with the control, so CustomEvents returns the same instance on every read.
    ''' </summary>
    Private myEvents As New ContainableEvents()
    ''' <summary>
    ''' Copy of the pro authorisation given to AppliqueRestrictionPro; ShowParamGeneral,
    ''' ShowParamFacturation and ShowParamFicheSociete branch on it, and it stays False until
    ''' PerformLoad has run.
    ''' </summary>
    Private m_vProOk As Boolean = False
    ''' <summary>
    ''' Used by PerformLoad to ask whether the registered user is allowed the pro features.
    ''' </summary>
    Private svcInstaller As IServiceInstaller
    Private svcFact2018 As IServiceFacture2018
    ''' <summary>
    ''' Set to True by checkUseGestionUtilisateur when user management is ticked without enough
    ''' users; this class only ever assigns True to it, so once set it stays True for the life of
    ''' the control.
    ''' </summary>
    Public GestionUserIsNotOk As Boolean = False
#End Region

#Region "Service"
    ''' <summary>
    ''' Services created by InitialiseInterface from the constructor, so they exist before any load
    ''' or save call.
    ''' </summary>
    Private svcParamGeneral As IServiceParametrageGeneral
    Private svcClient As IServiceClient
    Private svcGenericItemLibelle As IServiceGenericItemLibelle
#End Region

    ''' <summary>
    ''' Supplies the settings object in PerformLoad through GetAppContext(0).
    ''' </summary>
    Private m_helperAppContext As New ParametrageGeneralHelper
    ''' <summary>
    ''' Setting this pushes the same object into CtrlClient1, CtrlParamGeneral1 and
    ''' CtrlParamFacturation1; CtrlItemsTV1 and CtrlListBoxOrdreItem1 only receive it later in their
    ''' Show methods. PerformLoad writes the backing field directly, so it does not pass through
    ''' this setter.
    ''' </summary>
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
            Me.CtrlClient1.AppContext = m_AppContext
            CtrlParamGeneral1.AppContext = m_AppContext
            CtrlParamFacturation1.AppContext = m_AppContext
        End Set
    End Property
    ''' <summary>
    ''' Backing field shared by every Show and Update method; most of them dereference it without a
    ''' null check.
    ''' </summary>
    Private m_AppContext As ParametrageGeneral

#Region "Constructor"
    ''' <summary>
    ''' Only builds the designer controls and the services; no data is read until PerformLoad is
    ''' called.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        Me.InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Me.InitialiseInterface()
    End Sub
#End Region

#Region "Private Sub"

    ''' <summary>
    ''' Records the flag first so later Show calls can read it, then forwards it to each child
    ''' editor, the colour-set editor and the alphabetical-order checkbox, which is disabled without
    ''' pro.
    ''' </summary>
    Private Sub AppliqueRestrictionPro(ByVal _bAutorise As Boolean)
        m_vProOk = _bAutorise
        Me.CtrlClient1.AutorisePro = _bAutorise
        Me.CtrlGenericItemLibelle1.AutorisePro = _bAutorise
        Me.CtrlItemsTV1.AutorisePro = _bAutorise
        Me.CtrlParamFacturation1.AutorisePro = _bAutorise
        Me.CtrlParamGeneral1.AutorisePro = _bAutorise
        Me.CtrlParamGeneral1.CtrParamlJeuCouleurs1.AppliqueRestrictionPro(_bAutorise)
        Me.chkOrdreAlphabetique.Enabled = _bAutorise
    End Sub

    ''' <summary>
    ''' Each service comes from ServiceFactory; they are kept in fields and reused by the Update
    ''' methods.
    ''' </summary>
    Private Sub InitialiseInterface()
        svcParamGeneral = ServiceFactory.CreateServiceParametrageGeneral()
        svcClient = ServiceFactory.CreateServiceClient()
        svcGenericItemLibelle = ServiceFactory.CreateServiceGenericItemLibelle()
        svcInstaller = ServiceFactory.CreateServiceInstaller()
        svcFact2018 = ServiceFactory.CreateServiceFacture2018
    End Sub

#End Region


#Region "Public"


    ''' <summary>
    ''' Only validates through CheckValues; nothing is saved here, and a False result leaves the
    ''' error marks on the screen.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If Me.CheckValues Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Always lets the container close the control, without any check or save.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing

        Return True
    End Function

    ''' <summary>
    ''' Built anew on every read, so a caller changing the returned object does not affect later
    ''' reads.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim props As New ContainableProperties
            props.Title = "Paramétrage ..."
            props.BackColor = Color.Transparent
            props.NoAcceptBouton = True
            props.AffichageBoutonFermer = False
            Return props
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' With no settings object only the default values are filled in; otherwise each section is
    ''' shown in turn. ShowParamFicheSociete may fill the software user client from the registration
    ''' data before CtrlClient1 displays it.
    ''' </summary>
    Public Sub ShowAppContext()
        If AppContext Is Nothing Then
            RempliAvecValeurParDefaut()
            Return
        End If
        ShowParamFacturation()
        ShowParamGeneral()
        ShowParamFicheSociete()
        ShowGenericItemLibelleParam()
        ShowDisplayGroupTypeItem()
        ShowOrdreAffichageItem()

    End Sub

    ''' <summary>
    ''' Creates an empty settings object when none was loaded, then copies every section from the
    ''' screen back into it. The counter texts are converted with CInt, so this relies on
    ''' CheckValues having passed just before.
    ''' </summary>
    Public Sub UpdateAppContext()
        If Me.m_AppContext Is Nothing Then m_AppContext = New ParametrageGeneral

        ' The object is always tagged with the AppContext identifier, whatever identifier it held
        ' before.
        Me.m_AppContext.IdParamGeneral = EnumParametrageGeneral.AppContext
        'Update Client Utilisateur ...
        UpdateParamGeneral()
        UpdateParamFacturation()
        UpdateClientUtilisateurLogiciel()
        UpdateGenericItem()
        UpdateDisplayedItem()
        UpdateOrdreAffichageItem()

    End Sub


#End Region

#Region "Practice"
    ''' <summary>
    ''' Each handler below clears the error mark of one field when the child control raises its
    ''' change event, so a corrected field stops showing the old error. This one handles the
    ''' hours-per-day event of CtrlParamFacturation1 although its name mentions CtrlParamGeneral1.
    ''' </summary>
    Private Sub CtrlParamGeneral1_NbHeureTravailParJourChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamFacturation1.NbHeureTravailParJourChanged
        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtNbHeureParJour, String.Empty)
    End Sub

    Private Sub CtrlParamGeneral1_NbJourTravailParSemaineChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamFacturation1.NbJourTravailParSemaineChanged
        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtNbJourSemaine, String.Empty)
    End Sub

    Private Sub CtrlParamGeneral1_NbJourTravailParMoisChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamFacturation1.NbJourTravailParMoisChanged
        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtNbJourMois, String.Empty)
    End Sub

    ''' <summary>
    ''' The three tariff label handlers each clear the mark of their own label box;
    ''' CheckParamFacturation sets those marks when a label is empty.
    ''' </summary>
    Private Sub CtrlParamGeneral1_txtLibelleTarif1Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamFacturation1.LibelleTarif1Changed
        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtLibelleTarif1, String.Empty)
    End Sub
    Private Sub CtrlParamGeneral2_txtLibelleTarif1Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamFacturation1.LibelleTarif2Changed
        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtLibelleTarif2, String.Empty)
    End Sub
    Private Sub CtrlParamGeneral1_txtLibelleTarif3Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamFacturation1.LibelleTarif3Changed
        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtLibelleTarif3, String.Empty)
    End Sub
    ''' <summary>
    ''' Clears the mark set by CheckCG or CheckLogo once the matching path changes.
    ''' </summary>
    Private Sub CtrlParamGeneral1_txtCheminConditionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamFacturation1.CheminCGChanged
        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCheminCondition, String.Empty)
    End Sub
    Private Sub CtrlParamGeneral1_txtCheminLogoChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamFacturation1.CheminLogoChanged
        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCheminLogo, String.Empty)
    End Sub

    ''' <summary>
    ''' Clicking the users button clears the mark that checkUseGestionUtilisateur puts on that
    ''' button.
    ''' </summary>
    Private Sub CtrlParamGeneral1_BtnCreateUserClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamGeneral1.BtnCreateUserClicked
        Me.ErrorProvider1.SetError(Me.CtrlParamGeneral1.btnGestionUsers, String.Empty)
    End Sub

    ''' <summary>
    ''' Ticking or unticking user management clears the mark on the checkbox itself, while
    ''' checkUseGestionUtilisateur marks the users button.
    ''' </summary>
    Private Sub CtrlParamGeneral1_ChkGestionUserCheckedChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamGeneral1.ChkGestionUserCheckedChange
        Me.ErrorProvider1.SetError(Me.CtrlParamGeneral1.chkUseGestionUser, String.Empty)
    End Sub
    ''' <summary>
    ''' Handles the counter-size change event raised by CtrlParamFacturation1, not a TextChanged of
    ''' a box owned here.
    ''' </summary>
    Private Sub txtCompteurTaille_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamFacturation1.ConmpteurTailleChanged
        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCompteurTaille, String.Empty)
    End Sub
    Private Sub txtCompteurFacDebut_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamFacturation1.ConmpteurFacDebutChanged
        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCompteurFactureProd, String.Empty)
    End Sub
    Private Sub txtCompteurFacPrefixe_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamFacturation1.ConmpteurFacPrefixeChanged
        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCompteurFacPrefixe, String.Empty)
    End Sub
    Private Sub txtCompteurProformaDebut_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamFacturation1.ConmpteurProformaDebutChanged
        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCompteurFactureProforma, String.Empty)
    End Sub
    Private Sub txtCompteurProformaPrefixe_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlParamFacturation1.ConmpteurProformaPrefixeChanged
        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCompteurProformaPrefixe, String.Empty)
    End Sub
    ''' <summary>
    ''' The only handler tied to a textbox owned by this control rather than by a child editor.
    ''' </summary>
    Private Sub txtLibelleAssurance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLibelleAssurance.TextChanged
        Me.ErrorProvider1.SetError(Me.txtLibelleAssurance, String.Empty)
    End Sub

#End Region

    ''' <summary>
    ''' The checks are joined with And rather than AndAlso, so every check runs and every invalid
    ''' field gets its mark in one pass, including the counter checks that may open message boxes.
    ''' </summary>
    Public Function CheckValues() As Boolean
        Dim bRes As Boolean = True
        ' Check Question enregistrement mode gestion user
        bRes = bRes And checkUseGestionUtilisateur() And CheckDecimalValues() And CheckDisplayedItemGroup() And CheckParamFacturation() And CheckLibelleAssurance()

        Return bRes
    End Function

    ''' <summary>
    ''' Accepts one or more digits, optionally followed by a comma and at least one digit: "8" and
    ''' "7,5" pass, while "7,", ",5", "-1" and "7.5" fail.
    ''' </summary>
    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean

        Dim regex As New Regex("^[0-9]\d*(\,\d+)?$") 'Test pour les decimaux positifs avec virgule


        Return regex.IsMatch(_str)

    End Function

    ''' <summary>
    ''' Checks hours per day, days per week and days per month the same way: an empty box fails as
    ''' required, otherwise the text must match CheckRegexDecimal. The result is False as soon as
    ''' any one of the three fails.
    ''' </summary>
    Private Function CheckDecimalValues() As Boolean
        Dim bRes As Boolean = True


        If CtrlParamFacturation1.txtNbHeureParJour.Text <> "" Then
            ' The dot is replaced in the box itself, so "7.5" is shown as "7,5" even when another
            ' check fails, and the regex only has to accept the comma.
            CtrlParamFacturation1.txtNbHeureParJour.Text = CtrlParamFacturation1.txtNbHeureParJour.Text.Replace(".", ",")

            Dim bRes1 As Boolean = CheckRegexDecimal(CtrlParamFacturation1.txtNbHeureParJour.Text)
            ' bRes1 holds this field's result so the mark can be set or cleared, while bRes keeps
            ' the combined result.
            bRes = bRes And bRes1
            If bRes1 Then
                Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtNbHeureParJour, String.Empty)

            Else
                Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtNbHeureParJour, "Le format saisi est incorrect")
            End If

        Else
            ' An empty box fails outright without running the regex.
            bRes = False
            Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtNbHeureParJour, "Cette valeur est obligatoire")
        End If

        If CtrlParamFacturation1.txtNbJourSemaine.Text <> "" Then
            CtrlParamFacturation1.txtNbJourSemaine.Text = CtrlParamFacturation1.txtNbJourSemaine.Text.Replace(".", ",")

            Dim bRes1 As Boolean = CheckRegexDecimal(CtrlParamFacturation1.txtNbJourSemaine.Text)
            bRes = bRes And bRes1
            If bRes1 Then
                Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtNbJourSemaine, String.Empty)

            Else
                Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtNbJourSemaine, "Le format saisi est incorrect")
            End If

        Else
            bRes = False
            Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtNbJourSemaine, "Cette valeur est obligatoire")
        End If

        If CtrlParamFacturation1.txtNbJourMois.Text <> "" Then
            CtrlParamFacturation1.txtNbJourMois.Text = CtrlParamFacturation1.txtNbJourMois.Text.Replace(".", ",")

            Dim bRes1 As Boolean = CheckRegexDecimal(CtrlParamFacturation1.txtNbJourMois.Text)
            bRes = bRes And bRes1
            If bRes1 Then
                Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtNbJourMois, String.Empty)

            Else
                Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtNbJourMois, "Le format saisi est incorrect")
            End If

        Else
            bRes = False
            Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtNbJourMois, "Cette valeur est obligatoire")
        End If
        Return bRes

    End Function

    ''' <summary>
    ''' At least one item group must be ticked in the tree; with none the whole group box is marked
    ''' and the check fails.
    ''' </summary>
    Private Function CheckDisplayedItemGroup() As Boolean
        Dim itemGroup As ItemGroupTypeList = Me.CtrlItemsTV1.GetSelectedGroupeTypeItemInTV
        If itemGroup Is Nothing OrElse itemGroup.Count = 0 Then
            Me.ErrorProvider1.SetError(Me.GroupBoxItemTV, "Vous ne pouvez pas supprimer l'affichage de tous les éléments!")
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Checks the three tariff labels, the production and proforma invoice counters, the counter
    ''' size and, when the logo box is ticked, the logo and condition files. iCompteur only receives
    ''' TryParse output.
    ''' </summary>
    Private Function CheckParamFacturation() As Boolean
        Dim bRes As Boolean = True
        Dim iCompteur As Integer
        ' Without pro these labels are disabled and filled with the default tariff names by
        ' ShowParamFacturation, so they pass this test.
        If Me.CtrlParamFacturation1.txtLibelleTarif1.Text = "" Then
            ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtLibelleTarif1, "Vous devez saisir un libellé")
            bRes = False
        End If
        If Me.CtrlParamFacturation1.txtLibelleTarif2.Text = "" Then
            ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtLibelleTarif2, "Vous devez saisir un libellé")
            bRes = False
        End If
        If Me.CtrlParamFacturation1.txtLibelleTarif3.Text = "" Then
            ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtLibelleTarif3, "Vous devez saisir un libellé")
            bRes = False
        End If

        ' An empty or non-integer production counter is replaced by the stored value and fails, so
        ' the later CInt in UpdateParamFacturation gets a valid number.
        If Me.CtrlParamFacturation1.txtCompteurFactureProd.Text = "" Then
            Me.CtrlParamFacturation1.txtCompteurFactureProd.Text = CStr(m_AppContext.CompteurFacture.CompteurFactureProd)
            ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCompteurFactureProd, "Le champ ne peut pas être vide, l'ancienne valeur a été remise")
            bRes = False
        ElseIf Not Integer.TryParse(Me.CtrlParamFacturation1.txtCompteurFactureProd.Text, iCompteur) Then
            Me.CtrlParamFacturation1.txtCompteurFactureProd.Text = CStr(m_AppContext.CompteurFacture.CompteurFactureProd)
            ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCompteurFactureProd, "Le format est incorrect, l'ancienne valeur a été remise")
            bRes = False
        Else
            ' Any change of the production counter asks for confirmation because invoice numbering
            ' must stay continuous; answering No restores the stored value and fails.
            If m_AppContext.CompteurFacture.CompteurFactureProd <> CInt(Me.CtrlParamFacturation1.txtCompteurFactureProd.Text) Then
                If MessageBox.Show("Attention, la loi impose que la numérotation des factures soit continue." & Environment.NewLine & "En changeant la valeur du compteur de facture, vous allez briser la chaîne de continuité. " & Environment.NewLine _
                                   & Environment.NewLine & " Etes-vous certain de vouloir enregistrer les modifications ?" _
                                   , "Numérotation des factures", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                    ' Even after Yes, lowering the counter while keeping the same prefix is
                    ' refused. With 120 stored under "FAC", typing 100 is reset to 120, typing 100
                    ' with prefix "FAC2" is kept, and typing 150 is kept.
                    If m_AppContext.CompteurFacture.CompteurFactureProd > CInt(Me.CtrlParamFacturation1.txtCompteurFactureProd.Text) AndAlso m_AppContext.CompteurFacture.PrefixeCompteurFactProd = Me.CtrlParamFacturation1.txtCompteurFacPrefixe.Text Then
                        MessageBox.Show("Le n° de compteur Facture ne peut pas être inférieur au compteur actuel")
                        Me.CtrlParamFacturation1.txtCompteurFactureProd.Text = CStr(m_AppContext.CompteurFacture.CompteurFactureProd)
                        bRes = False
                    End If
                Else
                    Me.CtrlParamFacturation1.txtCompteurFactureProd.Text = CStr(m_AppContext.CompteurFacture.CompteurFactureProd)
                    bRes = False
                End If

            End If

        End If

        ' The proforma counter follows the same empty and format rules as the production counter
        ' but asks no confirmation.
        If Me.CtrlParamFacturation1.txtCompteurFactureProforma.Text = "" Then
            Me.CtrlParamFacturation1.txtCompteurFactureProforma.Text = CStr(m_AppContext.CompteurFacture.CompteurFactureProforma)
            ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCompteurFactureProforma, "Le champ ne peut pas être vide, l'ancienne valeur a été remise")
            bRes = False

        ElseIf Not Integer.TryParse(Me.CtrlParamFacturation1.txtCompteurFactureProforma.Text, iCompteur) Then
            Me.CtrlParamFacturation1.txtCompteurFactureProforma.Text = CStr(m_AppContext.CompteurFacture.CompteurFactureProforma)
            ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCompteurFactureProforma, "Le format est incorrect, l'ancienne valeur a été remise")
            bRes = False
        Else
            ' Lowering it under an unchanged prefix restores the stored value: with 40 stored,
            ' typing 35 resets the box to 40 and fails; a new prefix allows the lower number.
            If m_AppContext.CompteurFacture.CompteurFactureProforma > CInt(Me.CtrlParamFacturation1.txtCompteurFactureProforma.Text) AndAlso m_AppContext.CompteurFacture.PrefixeCompteurProforma = Me.CtrlParamFacturation1.txtCompteurProformaPrefixe.Text Then
                Me.CtrlParamFacturation1.txtCompteurFactureProforma.Text = CStr(m_AppContext.CompteurFacture.CompteurFactureProforma)
                ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCompteurFactureProforma, "Le n° de compteur Proforma ne peut pas être inférieur au compteur actuel, l'ancienne valeur a été remise")
                bRes = False
            End If

        End If

        ' The counter size is not restored on error, so UpdateParamFacturation's CInt of this box
        ' is only reached safely after this check passed.
        If Me.CtrlParamFacturation1.txtCompteurTaille.Text = "" Then
            ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCompteurTaille, "Le champ ne peut pas être vide")
            bRes = False
        ElseIf Not Integer.TryParse(Me.CtrlParamFacturation1.txtCompteurTaille.Text, iCompteur) Then
            ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCompteurTaille, "Le format est incorrect")
            bRes = False
        End If

        ' Files are only checked when the box is ticked, matching UpdateImpressionContratLoc,
        ' which only reads them under the same box.
        If Me.CtrlParamFacturation1.ChkModifCGetLogo.Checked Then

            'Check Logo and CG
            bRes = bRes And Me.CheckLogo()
            bRes = bRes And Me.CheckCG()
        End If



        Return bRes
    End Function

    ''' <summary>
    ''' The insurance label is required; RempliAvecValeurParDefaut does not fill it, so a first-time
    ''' screen fails here until it is typed.
    ''' </summary>
    Private Function CheckLibelleAssurance() As Boolean

        Dim bRes As Boolean = True
        If Me.txtLibelleAssurance.Text = "" Then
            ErrorProvider1.SetError(Me.txtLibelleAssurance, "Le libellé pour l'assurance ne peut pas être vide")
            bRes = False
        End If

        Return bRes
    End Function


    ''' <summary>
    ''' An empty path passes. A path must name an existing file that loads as an image and is no
    ''' larger than 1048576 bytes; a missing file fails with a not-found mark.
    ''' </summary>
    Private Function CheckLogo() As Boolean

        Dim bRes As Boolean = True

        If Me.CtrlParamFacturation1.txtCheminLogo.Text <> "" Then
            If File.Exists(Me.CtrlParamFacturation1.txtCheminLogo.Text) Then
                bRes = CheckIfIsValideImage(Me.CtrlParamFacturation1.txtCheminLogo.Text)
                If Not bRes Then
                    Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCheminLogo, "Le fichier doit être au format image")
                Else
                    ' 1048576 is 1024 × 1024 bytes, the 1 MB named in the message below.
                    bRes = CheckSizeFile(Me.CtrlParamFacturation1.txtCheminLogo.Text, 1048576)
                    If Not bRes Then
                        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCheminLogo, "La taille du fichier doit être inférieur à 1 MB")
                    End If
                End If

            Else

                ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCheminLogo, "Fichier introuvable")

                bRes = False

            End If

        End If

        Return bRes

    End Function

    ''' <summary>
    ''' Returns False only when the file exists and is longer than the limit, or when FileInfo
    ''' throws; a missing file returns True. With the 1 MB limit, 1048576 bytes passes and 1048577
    ''' fails.
    ''' </summary>
    Private Function CheckSizeFile(ByVal _pathFile As String, ByVal _maxsize As Long) As Boolean

        Dim bRes As Boolean
        Try
            Dim file As New FileInfo(_pathFile)
            If file.Exists AndAlso file.Length > _maxsize Then
                bRes = False
            Else
                bRes = True
            End If

        Catch ex As Exception
            bRes = False
        End Try

        Return bRes
    End Function

    ''' <summary>
    ''' Same rules as CheckLogo for the conditions file, which must also be an image, with a limit
    ''' of 2097152 bytes, that is 2 × 1024 × 1024.
    ''' </summary>
    Private Function CheckCG() As Boolean

        Dim bRes As Boolean = True

        If Me.CtrlParamFacturation1.txtCheminCondition.Text <> "" Then
            If File.Exists(Me.CtrlParamFacturation1.txtCheminCondition.Text) Then
                bRes = CheckIfIsValideImage(Me.CtrlParamFacturation1.txtCheminCondition.Text)

                If Not bRes Then
                    Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCheminCondition, "Le fichier doit être au format image")
                Else
                    bRes = CheckSizeFile(Me.CtrlParamFacturation1.txtCheminCondition.Text, 2097152)
                    If Not bRes Then
                        Me.ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCheminCondition, "La taille du fichier doit être inférieur à 2 MB")
                    End If
                End If

            Else

                ErrorProvider1.SetError(Me.CtrlParamFacturation1.txtCheminCondition, "Fichier introuvable")

                bRes = False

            End If

        End If

        Return bRes

    End Function

    ''' <summary>
    ''' Image.FromFile throws OutOfMemoryException when the file is not a format it can decode,
    ''' which is turned into False. Other exceptions are not caught and reach the caller. The image
    ''' is disposed at once so the file is not held open.
    ''' </summary>
    Private Function CheckIfIsValideImage(ByVal _path As String) As Boolean
        Dim bRes As Boolean = True
        Dim img As Image

        Try
            img = Drawing.Image.FromFile(_path)
            img.Dispose()
        Catch ex As System.OutOfMemoryException
            bRes = False
            Return bRes
        End Try

        Return bRes
    End Function

    ''' <summary>
    ''' With user management ticked, the user list must hold more than one user, so at least two
    ''' entries; otherwise the users button is marked and the check fails. With it unticked the mark
    ''' is cleared and the check passes.
    ''' </summary>
    Private Function checkUseGestionUtilisateur() As Boolean
        Dim bRes As Boolean = False
        If Me.CtrlParamGeneral1.chkUseGestionUser.Checked Then
            Dim listUser As UtilisateurList = ServiceFactory.CreateServiceUtilisateur.GetUtilisateurList(False)
            If listUser IsNot Nothing AndAlso listUser.Count > 1 Then

                ErrorProvider1.SetError(Me.CtrlParamGeneral1.btnGestionUsers, "")
                bRes = True
            Else
                ErrorProvider1.SetError(Me.CtrlParamGeneral1.btnGestionUsers, "Vous devez créer au moins 1 utilisateur en plus de l'admin")
                Me.GestionUserIsNotOk = True
            End If

        Else
            ErrorProvider1.SetError(Me.CtrlParamGeneral1.btnGestionUsers, "")
            bRes = True
        End If
        Return bRes

    End Function

#Region "Show App Context"
    ''' <summary>
    ''' Stored Mensuel and MensuelMulti both tick the monthly radio and any other mode falls back to
    ''' it too; since UpdateParamGeneral saves the monthly radio as MensuelMulti, a stored Mensuel
    ''' becomes MensuelMulti after one save.
    ''' </summary>
    Private Sub ShowParamGeneral()

        If Me.m_AppContext.ModeAffichagePlanningParDefaut = ModeAffichagePlanningEnum.Mensuel OrElse Me.m_AppContext.ModeAffichagePlanningParDefaut = ModeAffichagePlanningEnum.MensuelMulti Then
            CtrlParamGeneral1.RadioModeAffichageMensuel.Checked = True
        ElseIf Me.m_AppContext.ModeAffichagePlanningParDefaut = ModeAffichagePlanningEnum.Journalier Then
            CtrlParamGeneral1.RadioModeAffichageJournalier.Checked = True
        Else
            CtrlParamGeneral1.RadioModeAffichageMensuel.Checked = True ' For Mode compact
        End If

        ' A stored value of zero or less selects the first entry instead.
        If m_AppContext.NbPeriodeInJour > 0 Then
            CtrlParamGeneral1.CboNbPeriodeJour.setValeurComboInteger(m_AppContext.NbPeriodeInJour)
        Else
            CtrlParamGeneral1.CboNbPeriodeJour.SelectFirst()
        End If

        ' lblvpro is made visible on both paths; only the pro branch below hides it again.
        If Me.m_AppContext.HauteurLigneDefaut > 0 Then
            CtrlParamGeneral1.CboHauteurLigne.setValeurComboInteger(Me.m_AppContext.HauteurLigneDefaut)
            CtrlParamGeneral1.lblvpro.Visible = True
        Else
            CtrlParamGeneral1.CboHauteurLigne.SelectFirst()
            CtrlParamGeneral1.lblvpro.Visible = True
        End If

        ' With pro, lblvpro ends hidden whatever the stored values, and the stored month count,
        ' user management and automatic prolongation flags are shown.
        If m_vProOk Then
            If Me.m_AppContext.HauteurLigneDefaut > 0 Then
                CtrlParamGeneral1.lblvpro.Visible = False
            End If

            If m_AppContext.NbMoisAAfficher > 0 Then
                CtrlParamGeneral1.CboNbMoisAAfficher.setValeurComboInteger(m_AppContext.NbMoisAAfficher)
                CtrlParamGeneral1.lblvpro.Visible = False
            Else
                CtrlParamGeneral1.CboNbMoisAAfficher.SelectFirst()
                CtrlParamGeneral1.lblvpro.Visible = False
            End If
            CtrlParamGeneral1.chkUseGestionUser.Enabled = True
            CtrlParamGeneral1.chkUseGestionUser.Checked = m_AppContext.GererUtilisateur
            CtrlParamGeneral1.ChkProlongationAuto.Enabled = True
            CtrlParamGeneral1.ChkProlongationAuto.Checked = m_AppContext.UseProlongationAutoLoc
        Else
            ' Without pro the month count shows the first entry and user management and
            ' prolongation are unticked; since UpdateParamGeneral reads these controls, saving
            ' without pro stores False for both flags.
            CtrlParamGeneral1.CboNbMoisAAfficher.SelectFirst()
            CtrlParamGeneral1.chkUseGestionUser.Checked = False
            CtrlParamGeneral1.chkUseGestionUser.Enabled = False
            CtrlParamGeneral1.btnGestionUsers.Enabled = False
            CtrlParamGeneral1.ChkProlongationAuto.Checked = False
        End If

        CtrlParamGeneral1.ChkAutoriseModifEvtAnterieur.Checked = m_AppContext.AutoriseModifEvtAnterieur

        CtrlParamGeneral1.ChkAutoriseModifEvtEnCours.Checked = m_AppContext.AutoriseModifEvtEnCours

        ' The pickers are switched to time-only mode first; a time without a value leaves its
        ' picker as it was.
        CtrlParamGeneral1.DTP_HeureDebutJournee.ModeHeureSeul = True
        CtrlParamGeneral1.DTP_HeureFinJournee.ModeHeureSeul = True

        If m_AppContext.HeureDebutJournee.HasValue Then
            CtrlParamGeneral1.DTP_HeureDebutJournee.SetDateTime(Me.m_AppContext.HeureDebutJournee.Value)
        End If
        If m_AppContext.HeureFinJournee.HasValue Then
            CtrlParamGeneral1.DTP_HeureFinJournee.SetDateTime(Me.m_AppContext.HeureFinJournee.Value)
        End If
        CtrlParamGeneral1.DTP_HeureDebutLoc.ModeHeureSeul = True
        CtrlParamGeneral1.DTP_HeureFinLoc.ModeHeureSeul = True

        If m_AppContext.HeureDebutLoc.HasValue Then
            CtrlParamGeneral1.DTP_HeureDebutLoc.SetDateTime(m_AppContext.HeureDebutLoc.Value)
        End If
        If m_AppContext.HeureFinLoc.HasValue Then
            CtrlParamGeneral1.DTP_HeureFinLoc.SetDateTime(m_AppContext.HeureFinLoc.Value)
        End If

        ' The colour set is only shown when one is stored.
        If m_AppContext.JeuCouleur IsNot Nothing Then
            CtrlParamGeneral1.CtrParamlJeuCouleurs1.CurrentJeuCouleur = m_AppContext.JeuCouleur
            CtrlParamGeneral1.CtrParamlJeuCouleurs1.ShowJeuCouleur()
        End If

        CtrlParamGeneral1.ChkUseLocationLiee.Checked = m_AppContext.UseLocationLiee
        CtrlParamGeneral1.ChkChargementAutoInfoEvt.Checked = m_AppContext.ChargementAutoInfosEvtSelected
        CtrlParamGeneral1.ChkGereLivraisonLoc.Checked = m_AppContext.GererLivraisonLoc
        CtrlParamGeneral1.ChkControlAccessoire.Checked = m_AppContext.ControleAccessoire
        CtrlParamGeneral1.chkShowTelInAdresse.Checked = m_AppContext.ShowTelInFacture
        CtrlParamGeneral1.ChkShowTooltipEvt.Checked = m_AppContext.ShowTooltipEvt
        Me.ChkShowCG.Checked = m_AppContext.ShowPageCG
        Me.txtRemarqueContratLoc.Text = m_AppContext.RemarqueContratLoc
        Me.txtLibelleAssurance.Text = m_AppContext.LibelleAssurance
    End Sub

    ''' <summary>
    ''' With the two-decimal option the three amounts show two decimals, otherwise four, formatted
    ''' with the current culture; under a comma culture 7.5 shows as "7,50" or "7,5000", which
    ''' CheckRegexDecimal accepts.
    ''' </summary>
    Private Sub ShowParamFacturation()
        If m_AppContext.LimiteA2Decimal Then
            CtrlParamFacturation1.txtNbHeureParJour.Text = m_AppContext.NbHeureParJour.ToString("0.00")
            CtrlParamFacturation1.txtNbJourSemaine.Text = m_AppContext.NbJourSemaine.ToString("0.00")
            CtrlParamFacturation1.txtNbJourMois.Text = m_AppContext.NbJourMois.ToString("0.00")
        Else
            CtrlParamFacturation1.txtNbHeureParJour.Text = m_AppContext.NbHeureParJour.ToString("0.0000")
            CtrlParamFacturation1.txtNbJourSemaine.Text = m_AppContext.NbJourSemaine.ToString("0.0000")
            CtrlParamFacturation1.txtNbJourMois.Text = m_AppContext.NbJourMois.ToString("0.0000")
        End If

        CtrlParamFacturation1.chkArrondirQtyUnit.Checked = m_AppContext.ArrondirQtyUnitaire
        CtrlParamFacturation1.ChkLimitA2Decimal.Checked = m_AppContext.LimiteA2Decimal
        CtrlParamFacturation1.txtPourcentAssurance.Text = m_AppContext.TauxAssuranceLoc.ToString("0.00")

        ' Counters and prefixes shown here are also the stored values that CheckParamFacturation
        ' compares against and restores.
        CtrlParamFacturation1.chkUseNumFactAuto.Checked = m_AppContext.CompteurFacture.UseNumerotationFactureAuto
        CtrlParamFacturation1.txtCompteurFactureProd.Text = CStr(m_AppContext.CompteurFacture.CompteurFactureProd)
        CtrlParamFacturation1.txtCompteurFactureProforma.Text = CStr(m_AppContext.CompteurFacture.CompteurFactureProforma)
        CtrlParamFacturation1.txtCompteurFacPrefixe.Text = m_AppContext.CompteurFacture.PrefixeCompteurFactProd
        CtrlParamFacturation1.txtCompteurProformaPrefixe.Text = m_AppContext.CompteurFacture.PrefixeCompteurProforma

        CtrlParamFacturation1.txtCompteurTaille.Text = CStr(m_AppContext.CompteurFacture.NbCaratereCompteur)
        CtrlParamFacturation1.txtTextMentionLegale.Text = m_AppContext.FactureTextMentionLegale
        CtrlParamFacturation1.txtTextPiedFacture.Text = m_AppContext.FactureTextPied
        CtrlParamFacturation1.ChkAutoriseModifFactEditee.Checked = m_AppContext.AutoriseModificationFactureEditee
        CtrlParamFacturation1.ChkAutoriseSuppFactEditee.Checked = m_AppContext.AutoriseSuppressionFactureEditee
        CtrlParamFacturation1.ChkAutoriseModifFactIntegree.Checked = m_AppContext.AutoriseModificationFactureIntegree
        CtrlParamFacturation1.ChkAutoriseSuppFactIntegree.Checked = m_AppContext.AutoriseSuppressionFactureIntegree

        ' With pro, the stored currency is selected, or the currency with id 1 when none is
        ' stored, and the tariff labels are editable, empty ones getting the default tariff names.
        If m_vProOk Then
            If m_AppContext.Devise > 0 Then
                CtrlParamFacturation1.cboDevise1.SelectDeviseById(m_AppContext.Devise)
                CtrlParamFacturation1.cboDevise1.Enabled = True
                CtrlParamFacturation1.lblvpro.Visible = False
            Else
                CtrlParamFacturation1.cboDevise1.SelectDeviseById(CShort(1))
                CtrlParamFacturation1.cboDevise1.Enabled = True
                CtrlParamFacturation1.lblvpro.Visible = False
            End If

            CtrlParamFacturation1.lblvpro2.Visible = False
            CtrlParamFacturation1.txtLibelleTarif1.Enabled = True
            CtrlParamFacturation1.txtLibelleTarif2.Enabled = True
            CtrlParamFacturation1.txtLibelleTarif3.Enabled = True
            If m_AppContext.LibelleTarif1 <> "" Then
                CtrlParamFacturation1.txtLibelleTarif1.Text = m_AppContext.LibelleTarif1
            Else
                CtrlParamFacturation1.txtLibelleTarif1.Text = TypeTarifEnumTools.GetLibelle(TypeTarifEnum.TarifA)
            End If
            If m_AppContext.LibelleTarif2 <> "" Then
                CtrlParamFacturation1.txtLibelleTarif2.Text = m_AppContext.LibelleTarif2
            Else
                CtrlParamFacturation1.txtLibelleTarif2.Text = TypeTarifEnumTools.GetLibelle(TypeTarifEnum.TarifB)
            End If
            If m_AppContext.LibelleTarif3 <> "" Then
                CtrlParamFacturation1.txtLibelleTarif3.Text = m_AppContext.LibelleTarif3
            Else
                CtrlParamFacturation1.txtLibelleTarif3.Text = TypeTarifEnumTools.GetLibelle(TypeTarifEnum.TarifC)
            End If
        Else
            ' Without pro the currency is forced to id 1 and locked, and the tariff labels are
            ' locked with their default names, so a save stores those defaults.
            CtrlParamFacturation1.cboDevise1.SelectDeviseById(CShort(1))
            CtrlParamFacturation1.cboDevise1.Enabled = False
            CtrlParamFacturation1.lblvpro.Visible = True
            CtrlParamFacturation1.lblvpro2.Visible = True

            CtrlParamFacturation1.txtLibelleTarif1.Enabled = False
            CtrlParamFacturation1.txtLibelleTarif2.Enabled = False
            CtrlParamFacturation1.txtLibelleTarif3.Enabled = False

            CtrlParamFacturation1.txtLibelleTarif1.Text = TypeTarifEnumTools.GetLibelle(TypeTarifEnum.TarifA)
            CtrlParamFacturation1.txtLibelleTarif2.Text = TypeTarifEnumTools.GetLibelle(TypeTarifEnum.TarifB)
            CtrlParamFacturation1.txtLibelleTarif3.Text = TypeTarifEnumTools.GetLibelle(TypeTarifEnum.TarifC)
        End If

        ' Only the paths are shown; the file bytes are reread on save only when the logo box is
        ' ticked.
        CtrlParamFacturation1.txtCheminLogo.Text = m_AppContext.CheminLogo
        CtrlParamFacturation1.txtCheminCondition.Text = m_AppContext.CheminConditionGeneral

    End Sub

    ''' <summary>
    ''' Without pro the agency button is disabled and greyed. The software user client is then
    ''' handed to CtrlClient1, which only displays it when it already has a positive idClient.
    ''' </summary>
    Private Sub ShowParamFicheSociete()
        If m_vProOk Then
            lblVproAgence.Visible = False
            btnAgence.Enabled = True
        Else
            lblVproAgence.Visible = True
            btnAgence.Enabled = False
            btnAgence.BackColor = Color.LightGray
        End If

        ' When a registration exists and the client has no company name, last name or first name,
        ' the registration's name, address, contacts, SIRET and website are copied into the client
        ' in memory; they are saved only by UpdateClientUtilisateurLogiciel.
        If Me.m_AppContext.CurrentUserRegister IsNot Nothing AndAlso Me.m_AppContext.CurrentUserRegister.IdUserRegister > 0 AndAlso Me.m_AppContext.ClientUserLogiciel IsNot Nothing AndAlso Me.m_AppContext.ClientUserLogiciel.Adresse.RaisonSocial = "" AndAlso Me.m_AppContext.ClientUserLogiciel.Adresse.Nom = "" AndAlso Me.m_AppContext.ClientUserLogiciel.Adresse.Prenom = "" Then
            m_AppContext.ClientUserLogiciel.Adresse.RaisonSocial = m_AppContext.CurrentUserRegister.RaisonSocial
            m_AppContext.ClientUserLogiciel.Adresse.Nom = m_AppContext.CurrentUserRegister.Nom
            m_AppContext.ClientUserLogiciel.Adresse.Prenom = m_AppContext.CurrentUserRegister.Prenom
            m_AppContext.ClientUserLogiciel.Adresse.AdresseLigne1 = m_AppContext.CurrentUserRegister.Rue
            m_AppContext.ClientUserLogiciel.Adresse.Civilite = m_AppContext.CurrentUserRegister.Civilite
            m_AppContext.ClientUserLogiciel.Adresse.CodePostal = m_AppContext.CurrentUserRegister.CP
            m_AppContext.ClientUserLogiciel.Adresse.Email1 = m_AppContext.CurrentUserRegister.Email1
            m_AppContext.ClientUserLogiciel.Adresse.Email2 = m_AppContext.CurrentUserRegister.Email2
            m_AppContext.ClientUserLogiciel.Adresse.Tel1 = m_AppContext.CurrentUserRegister.Tel1
            m_AppContext.ClientUserLogiciel.Adresse.Tel2 = m_AppContext.CurrentUserRegister.Tel2
            m_AppContext.ClientUserLogiciel.Adresse.Ville = m_AppContext.CurrentUserRegister.Ville
            m_AppContext.ClientUserLogiciel.SIRET = m_AppContext.CurrentUserRegister.SIRET
            m_AppContext.ClientUserLogiciel.SiteWeb = m_AppContext.CurrentUserRegister.SiteWeb
        End If
        Me.CtrlClient1.CurrentClient = Me.m_AppContext.ClientUserLogiciel

        Me.CtrlClient1.PerformLoad()
        If Me.CtrlClient1.CurrentClient IsNot Nothing AndAlso Me.CtrlClient1.CurrentClient.idClient > 0 Then
            Me.CtrlClient1.ShowClient()
        End If
    End Sub


    ''' <summary>
    ''' After the child control loads, and only when it holds a record with a positive key, it is
    ''' displayed and its object is written back into the settings, so the settings keep whatever
    ''' the control holds after loading.
    ''' </summary>
    Private Sub ShowGenericItemLibelleParam()
        Me.CtrlGenericItemLibelle1.CurrentGenericItemLibelle = Me.m_AppContext.GenericItemLibelleParam
        Me.CtrlGenericItemLibelle1.PerformLoad()
        If Me.CtrlGenericItemLibelle1.CurrentGenericItemLibelle IsNot Nothing AndAlso Me.CtrlGenericItemLibelle1.CurrentGenericItemLibelle.idKey > 0 Then
            Me.CtrlGenericItemLibelle1.ShowGenericItemLibelle()
            AppContext.GenericItemLibelleParam = Me.CtrlGenericItemLibelle1.CurrentGenericItemLibelle
        End If
    End Sub

    ''' <summary>
    ''' Configures the tree to show item groups only, without accessories or an all-items node, then
    ''' ticks every group whose stored display row is True.
    ''' </summary>
    Private Sub ShowDisplayGroupTypeItem()
        Dim listDisplayItemGroup As New DisplayItemGroupList
        Dim listGroupIdTypeOk As New List(Of Integer)

        Dim svcDisplayItemGroup As IServiceDisplayItemGroup = ServiceFactory.CreateServiceDisplayItemGroup()

        Me.CtrlItemsTV1.AppContext = m_AppContext
        Me.CtrlItemsTV1.AfficheAccessoire = False
        Me.CtrlItemsTV1.AfficherUniquementGroupItem = True
        Me.CtrlItemsTV1.AfficherUniquementItemDisplayed = False
        Me.CtrlItemsTV1.AfficheNodeTousLesElements = False
        Me.CtrlItemsTV1.ShowTV()


        listDisplayItemGroup = svcDisplayItemGroup.GetDisplayItemGroupList()
        For Each grp As DisplayItemGroup In listDisplayItemGroup
            If grp.Display Then
                listGroupIdTypeOk.Add(grp.IdGroup)

            End If
        Next
        ' With no displayed group stored, the generic group is ticked, so CheckDisplayedItemGroup
        ' passes on a fresh setup.
        If listGroupIdTypeOk.Count = 0 Then
            listGroupIdTypeOk.Add(ItemGroupTypeEnum.Generic)
        End If
        Me.CtrlItemsTV1.SetGroupItemACheckedByListId(listGroupIdTypeOk)

    End Sub

    ''' <summary>
    ''' Setting chkOrdreAlphabetique.Checked raises its CheckedChanged handler only when the state
    ''' changes; the explicit mode assignment and ShowItems afterwards cover the case where it did
    ''' not change.
    ''' </summary>
    Private Sub ShowOrdreAffichageItem()
        Me.CtrlListBoxOrdreItem1.AppContext = m_AppContext
        Me.CtrlListBoxOrdreItem1.PerformLoad()
        If m_AppContext.ModeClassementItem = ModeClassementItemEnum.ParOrdreAlphabetique Then
            Me.chkOrdreAlphabetique.Checked = True
        Else
            Me.chkOrdreAlphabetique.Checked = False
        End If
        Me.CtrlListBoxOrdreItem1.ModeClassementItem = m_AppContext.ModeClassementItem

        Me.CtrlListBoxOrdreItem1.ShowItems(Nothing)

    End Sub

#End Region
#Region "Update App Context"
    ''' <summary>
    ''' Copies the planning, time, colour, user management and option controls into the settings.
    ''' The three combo values are only written when greater than zero, so an empty selection keeps
    ''' the previous stored number.
    ''' </summary>
    Private Sub UpdateParamGeneral()

        ' Journalier is written only for the daily radio; both other paths store MensuelMulti.
        If CtrlParamGeneral1.RadioModeAffichageJournalier.Checked Then
            m_AppContext.ModeAffichagePlanningParDefaut = ModeAffichagePlanningEnum.Journalier
        ElseIf CtrlParamGeneral1.RadioModeAffichageMensuel.Checked Then
            m_AppContext.ModeAffichagePlanningParDefaut = ModeAffichagePlanningEnum.MensuelMulti
        Else ' modeCompact
            m_AppContext.ModeAffichagePlanningParDefaut = ModeAffichagePlanningEnum.MensuelMulti
        End If

        If CtrlParamGeneral1.CboHauteurLigne.SelectedNombre > 0 Then
            m_AppContext.HauteurLigneDefaut = CtrlParamGeneral1.CboHauteurLigne.SelectedNombre
        End If
        If CtrlParamGeneral1.CboNbMoisAAfficher.SelectedNombre > 0 Then
            m_AppContext.NbMoisAAfficher = CtrlParamGeneral1.CboNbMoisAAfficher.SelectedNombre
        End If
        If CtrlParamGeneral1.CboNbPeriodeJour.SelectedNombre > 0 Then
            m_AppContext.NbPeriodeInJour = CtrlParamGeneral1.CboNbPeriodeJour.SelectedNombre
        End If


        m_AppContext.AutoriseModifEvtAnterieur = CtrlParamGeneral1.ChkAutoriseModifEvtAnterieur.Checked

        m_AppContext.AutoriseModifEvtEnCours = CtrlParamGeneral1.ChkAutoriseModifEvtEnCours.Checked

        m_AppContext.HeureDebutJournee = CtrlParamGeneral1.DTP_HeureDebutJournee.GetDateTime
        m_AppContext.HeureFinJournee = CtrlParamGeneral1.DTP_HeureFinJournee.GetDateTime
        m_AppContext.HeureDebutLoc = CtrlParamGeneral1.DTP_HeureDebutLoc.GetDateTime
        m_AppContext.HeureFinLoc = CtrlParamGeneral1.DTP_HeureFinLoc.GetDateTime

        ' The colour editor commits its edits first so CurrentJeuCouleur holds them when it is
        ' read.
        CtrlParamGeneral1.CtrParamlJeuCouleurs1.UpdateJeuCouleur()
        m_AppContext.JeuCouleur = CtrlParamGeneral1.CtrParamlJeuCouleurs1.CurrentJeuCouleur
        m_AppContext.GererUtilisateur = CtrlParamGeneral1.chkUseGestionUser.Checked

        m_AppContext.UseLocationLiee = CtrlParamGeneral1.ChkUseLocationLiee.Checked
        m_AppContext.UseProlongationAutoLoc = CtrlParamGeneral1.ChkProlongationAuto.Checked
        m_AppContext.ChargementAutoInfosEvtSelected = CtrlParamGeneral1.ChkChargementAutoInfoEvt.Checked
        m_AppContext.GererLivraisonLoc = CtrlParamGeneral1.ChkGereLivraisonLoc.Checked
        m_AppContext.ControleAccessoire = CtrlParamGeneral1.ChkControlAccessoire.Checked
        m_AppContext.ShowTelInFacture = CtrlParamGeneral1.chkShowTelInAdresse.Checked
        m_AppContext.ShowTooltipEvt = CtrlParamGeneral1.ChkShowTooltipEvt.Checked
        m_AppContext.ShowPageCG = Me.ChkShowCG.Checked
        m_AppContext.RemarqueContratLoc = Me.txtRemarqueContratLoc.Text
        m_AppContext.LibelleAssurance = Me.txtLibelleAssurance.Text
    End Sub

    ''' <summary>
    ''' Converts the counters with CInt, which assumes CheckParamFacturation passed. The currency
    ''' falls back to Euro when none is selected, and the logo and conditions files are handled
    ''' before the tariff labels.
    ''' </summary>
    Private Sub UpdateParamFacturation()
        m_AppContext.NbHeureParJour = CtrlParamFacturation1.GetNbHeureTravailParJour
        m_AppContext.NbJourSemaine = CtrlParamFacturation1.GetNbJourTravailParSemaine
        m_AppContext.NbJourMois = CtrlParamFacturation1.GetNbJourParMois
        m_AppContext.ArrondirQtyUnitaire = CtrlParamFacturation1.chkArrondirQtyUnit.Checked
        m_AppContext.LimiteA2Decimal = CtrlParamFacturation1.ChkLimitA2Decimal.Checked
        m_AppContext.TauxAssuranceLoc = CtrlParamFacturation1.GetTauxAssurance()

        m_AppContext.CompteurFacture.UseNumerotationFactureAuto = CtrlParamFacturation1.chkUseNumFactAuto.Checked
        m_AppContext.CompteurFacture.CompteurFactureProd = CInt(CtrlParamFacturation1.txtCompteurFactureProd.Text)
        m_AppContext.CompteurFacture.CompteurFactureProforma = CInt(CtrlParamFacturation1.txtCompteurFactureProforma.Text)
        m_AppContext.CompteurFacture.PrefixeCompteurFactProd = CtrlParamFacturation1.txtCompteurFacPrefixe.Text
        m_AppContext.CompteurFacture.PrefixeCompteurProforma = CtrlParamFacturation1.txtCompteurProformaPrefixe.Text

        m_AppContext.CompteurFacture.NbCaratereCompteur = CInt(CtrlParamFacturation1.txtCompteurTaille.Text)
        m_AppContext.FactureTextMentionLegale = CtrlParamFacturation1.txtTextMentionLegale.Text
        m_AppContext.FactureTextPied = CtrlParamFacturation1.txtTextPiedFacture.Text
        m_AppContext.AutoriseModificationFactureEditee = CtrlParamFacturation1.ChkAutoriseModifFactEditee.Checked
        m_AppContext.AutoriseSuppressionFactureEditee = CtrlParamFacturation1.ChkAutoriseSuppFactEditee.Checked
        m_AppContext.AutoriseModificationFactureIntegree = CtrlParamFacturation1.ChkAutoriseModifFactIntegree.Checked
        m_AppContext.AutoriseSuppressionFactureIntegree = CtrlParamFacturation1.ChkAutoriseSuppFactIntegree.Checked

        If CtrlParamFacturation1.cboDevise1.SelectedDevise IsNot Nothing Then
            m_AppContext.Devise = CtrlParamFacturation1.cboDevise1.SelectedDevise.IdDevise
        Else
            m_AppContext.Devise = DeviseEnum.Euro
        End If

        UpdateImpressionContratLoc()
        m_AppContext.LibelleTarif1 = CtrlParamFacturation1.txtLibelleTarif1.Text
        m_AppContext.LibelleTarif2 = CtrlParamFacturation1.txtLibelleTarif2.Text
        m_AppContext.LibelleTarif3 = CtrlParamFacturation1.txtLibelleTarif3.Text


    End Sub

    ''' <summary>
    ''' MettreAjourCGetLogo records whether the files are to be updated. A non-empty path stores the
    ''' path and, when the file exists, its full bytes and length; an empty path clears path, bytes
    ''' and size. A path to a missing file is stored while bytes and size keep their previous
    ''' values.
    ''' </summary>
    Private Sub UpdateImpressionContratLoc()

        If Me.CtrlParamFacturation1.ChkModifCGetLogo.Checked Then
            m_AppContext.MettreAjourCGetLogo = True
            If CtrlParamFacturation1.txtCheminLogo.Text <> "" Then
                m_AppContext.CheminLogo = CtrlParamFacturation1.txtCheminLogo.Text
                Dim _fLogo As New FileInfo(m_AppContext.CheminLogo)
                If _fLogo IsNot Nothing AndAlso _fLogo.Exists Then
                    m_AppContext.ImageLogoByte = File.ReadAllBytes(m_AppContext.CheminLogo)
                    m_AppContext.SizeImgLogo = _fLogo.Length
                End If
            Else
                m_AppContext.CheminLogo = String.Empty
                m_AppContext.ImageLogoByte = Nothing
                m_AppContext.SizeImgLogo = 0
            End If

            If CtrlParamFacturation1.txtCheminCondition.Text <> "" Then
                m_AppContext.CheminConditionGeneral = CtrlParamFacturation1.txtCheminCondition.Text
                Dim _fCG As New FileInfo(m_AppContext.CheminConditionGeneral)
                If _fCG IsNot Nothing AndAlso _fCG.Exists Then
                    m_AppContext.ImageConditionGeneralByte = File.ReadAllBytes(m_AppContext.CheminConditionGeneral)
                    m_AppContext.SizeImgConditionGeneral = _fCG.Length
                End If
            Else
                m_AppContext.CheminConditionGeneral = String.Empty
                m_AppContext.ImageConditionGeneralByte = Nothing
                m_AppContext.SizeImgConditionGeneral = 0
            End If
        Else
            m_AppContext.MettreAjourCGetLogo = False
        End If


    End Sub

    ''' <summary>
    ''' Nothing is saved when no client type is chosen or the client label is empty. The edited
    ''' client is marked as the software user. An existing stored client is updated only when the
    ''' edited id matches it, and its address then goes to the agencies; with no stored client, or
    ''' one with id zero, the client is inserted and re-read from the service into the settings.
    ''' </summary>
    Private Sub UpdateClientUtilisateurLogiciel()

        If Me.CtrlClient1.CboClientType1.SelectedClientType Is Nothing OrElse Me.CtrlClient1.txtLibelleClient.Text = "" Then
            Return
        Else
            CtrlClient1.updateClient()
            Me.CtrlClient1.CurrentClient.EstUtilisatriceDuLogiciel = True
            Dim current As Client = m_AppContext.ClientUserLogiciel
            If current IsNot Nothing AndAlso current.idClient > 0 Then
                If CtrlClient1.CurrentClient.idClient = current.idClient Then
                    svcClient.UpdateClient(CtrlClient1.CurrentClient)
                    MettreAJourAdresseAgences(CtrlClient1.CurrentClient)
                End If
            ElseIf CtrlClient1.CurrentClient IsNot Nothing Then
                svcClient.InsertClient(CtrlClient1.CurrentClient)
                AppContext.ClientUserLogiciel = svcClient.GetInfosUserLogiciel()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Skipped when the client has no company name, last name or first name. Each agency whose
    ''' three name fields are all null or empty receives the client's full address, GPS position,
    ''' SIREN, SIRET and website and is saved; agencies with any name are left untouched.
    ''' </summary>
    Private Sub MettreAJourAdresseAgences(ByVal _currentClient As Client)

        If _currentClient IsNot Nothing Then
            If Not (_currentClient.Adresse.RaisonSocial = "" AndAlso _currentClient.Adresse.Nom = "" AndAlso _currentClient.Adresse.Prenom = "") Then
                Dim svcAgence As IServiceAgence = ServiceFactory.CreateServiceAgence()
                Dim lstAgence As AgenceList = svcAgence.GetAgenceList()
                For Each agence As Agence In lstAgence
                    If (agence.Adresse.RaisonSocial Is Nothing Or agence.Adresse.RaisonSocial = "") AndAlso (agence.Adresse.Nom Is Nothing Or agence.Adresse.Nom = "") AndAlso (agence.Adresse.Prenom Is Nothing Or agence.Adresse.Prenom = "") Then
                        agence.Adresse.RaisonSocial = _currentClient.Adresse.RaisonSocial
                        agence.Adresse.Nom = _currentClient.Adresse.Nom
                        agence.Adresse.Prenom = _currentClient.Adresse.Prenom
                        agence.Adresse.Numero = _currentClient.Adresse.Numero
                        agence.Adresse.AdresseLigne1 = _currentClient.Adresse.AdresseLigne1
                        agence.Adresse.AdresseLigne2 = _currentClient.Adresse.AdresseLigne2
                        agence.Adresse.Batiment = _currentClient.Adresse.Batiment
                        agence.Adresse.Civilite = _currentClient.Adresse.Civilite
                        agence.Adresse.CodePostal = _currentClient.Adresse.CodePostal
                        agence.Adresse.Email1 = _currentClient.Adresse.Email1
                        agence.Adresse.Email2 = _currentClient.Adresse.Email2
                        agence.Adresse.Escalier = _currentClient.Adresse.Escalier
                        agence.Adresse.Etage = _currentClient.Adresse.Etage
                        agence.Adresse.Fax = _currentClient.Adresse.Fax
                        agence.Adresse.GPS_Coordonnees.Latitude = _currentClient.Adresse.GPS_Coordonnees.Latitude
                        agence.Adresse.GPS_Coordonnees.Longitude = _currentClient.Adresse.GPS_Coordonnees.Longitude
                        agence.Adresse.IdDepartement = _currentClient.Adresse.IdDepartement
                        agence.Adresse.IdPays = _currentClient.Adresse.IdPays
                        agence.Adresse.Porte = _currentClient.Adresse.Porte
                        agence.Adresse.Remarque = _currentClient.Adresse.Remarque
                        agence.Adresse.Tel1 = _currentClient.Adresse.Tel1
                        agence.Adresse.Tel2 = _currentClient.Adresse.Tel2
                        agence.Adresse.tel3 = _currentClient.Adresse.tel3
                        agence.Adresse.Ville = _currentClient.Adresse.Ville
                        agence.SIREN = _currentClient.SIREN
                        agence.SIRET = _currentClient.SIRET
                        agence.SiteWeb = _currentClient.SiteWeb

                        svcAgence.UpdateAgence(agence)
                    End If
                Next

            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs only when the child control's own checks pass. The record is updated when it has a
    ''' positive key and inserted otherwise, then the base configuration is reread so the control
    ''' and the settings hold the stored version, with its key after an insert, before
    ''' GenericItemChanged is raised.
    ''' </summary>
    Private Sub UpdateGenericItem()
        If Me.CtrlGenericItemLibelle1.checkValues Then
            Me.CtrlGenericItemLibelle1.updateGenericItem()
            If Me.CtrlGenericItemLibelle1.CurrentGenericItemLibelle IsNot Nothing Then

                If Me.CtrlGenericItemLibelle1.CurrentGenericItemLibelle.idKey > 0 Then
                    svcGenericItemLibelle.UpdateGenericItemLibelle(Me.CtrlGenericItemLibelle1.CurrentGenericItemLibelle)
                Else
                    svcGenericItemLibelle.InsertGenericItemLibelle(Me.CtrlGenericItemLibelle1.CurrentGenericItemLibelle)
                End If
                Me.CtrlGenericItemLibelle1.CurrentGenericItemLibelle = Me.svcGenericItemLibelle.GetGenericItemLibelleByIdConfig(GenericItemConfigEnum.ConfigBase)
                Me.CtrlGenericItemLibelle1.ShowGenericItemLibelle()
                Me.AppContext.GenericItemLibelleParam = Me.CtrlGenericItemLibelle1.CurrentGenericItemLibelle
                RaiseEvent GenericItemChanged(Me, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the whole display table: every existing row is deleted before new rows are
    ''' inserted, one per group type except the all-items entry, with Display True when that group
    ''' is ticked in the tree.
    ''' </summary>
    Private Sub UpdateDisplayedItem()
        Dim svcDisplayedItemGroup As IServiceDisplayItemGroup = ServiceFactory.CreateServiceDisplayItemGroup

        Dim listCurrentDisplay As DisplayItemGroupList = svcDisplayedItemGroup.GetDisplayItemGroupList
        Dim listGroupSelectedInTV As ItemGroupTypeList = Me.CtrlItemsTV1.GetSelectedGroupeTypeItemInTV
        Dim listGroupWithoutTousLesElements As ItemGroupTypeList = ItemGroupTypeEnumTools.GetItemGroupTypesWithoutTousLesElements
        For Each _displayGroup As DisplayItemGroup In listCurrentDisplay
            svcDisplayedItemGroup.DeleteDisplayItemGroup(_displayGroup)
        Next
        For Each _groupItem As ItemGroupType In listGroupWithoutTousLesElements

            Dim _displayItemGroup As New DisplayItemGroup
            _displayItemGroup.IdGroup = _groupItem.IdItemGroupType
            If listGroupSelectedInTV.ContainsItem(_groupItem) Then
                _displayItemGroup.Display = True
            Else
                _displayItemGroup.Display = False
            End If
            svcDisplayedItemGroup.InsertDisplayItemGroup(_displayItemGroup)
        Next

    End Sub

    ''' <summary>
    ''' The sort mode goes into the settings object while the list control saves its own order
    ''' through SaveOrdreAffichage.
    ''' </summary>
    Private Sub UpdateOrdreAffichageItem()

        If chkOrdreAlphabetique.Checked Then
            m_AppContext.ModeClassementItem = ModeClassementItemEnum.ParOrdreAlphabetique
        Else
            m_AppContext.ModeClassementItem = ModeClassementItemEnum.ParOrdreAffichageClassique
        End If
        Me.CtrlListBoxOrdreItem1.SaveOrdreAffichage()
    End Sub


#End Region

    ''' <summary>
    ''' Loads the settings with identifier 0 straight into the field, so the AppContext setter and
    ''' its child assignments are not run here. The pro authorisation is computed from the
    ''' registration before the children load, and it must precede ShowAppContext, which reads
    ''' m_vProOk.
    ''' </summary>
    Public Sub PerformLoad()

        Me.m_AppContext = m_helperAppContext.GetAppContext(0)
        Me.AppliqueRestrictionPro(Me.svcInstaller.GetAutaurisationPro(Me.m_AppContext.CurrentUserRegister))
        Me.CtrlParamGeneral1.PerformLoad()
        Me.CtrlParamFacturation1.PerformLoad()

        Me.CtrlGenericItemLibelle1.PerformLoad()
        Me.CtrlClient1.PerformLoad()


    End Sub

    ''' <summary>
    ''' Fills only the fields listed below; others such as days per month, the tariff labels and the
    ''' insurance label stay as they were, so CheckValues marks them if they are empty.
    ''' </summary>
    Private Sub RempliAvecValeurParDefaut()

        'Parametrage General Facturation
        Me.CtrlParamFacturation1.txtNbHeureParJour.Text = "8"
        Me.CtrlParamFacturation1.txtNbJourSemaine.Text = "5"

        'Parametrage Numeroteur Facture
        Me.CtrlParamFacturation1.chkUseNumFactAuto.Checked = True
        Me.CtrlParamFacturation1.txtCompteurFactureProd.Text = "1"
        Me.CtrlParamFacturation1.txtCompteurFactureProforma.Text = "1"
        Me.CtrlParamFacturation1.txtCompteurFacPrefixe.Text = "FAC"
        Me.CtrlParamFacturation1.txtCompteurProformaPrefixe.Text = "PROF"
        Me.CtrlParamFacturation1.txtCompteurTaille.Text = "8"

        'Devise
        Me.CtrlParamFacturation1.cboDevise1.SelectFirst()

        'AutoriseModifEvtAnterieur
        Me.CtrlParamGeneral1.ChkAutoriseModifEvtAnterieur.Checked = False

        'Autorise Modif Evt En Cours
        Me.CtrlParamGeneral1.ChkAutoriseModifEvtEnCours.Checked = True

        'ModeAffichage
        Me.CtrlParamGeneral1.RadioModeAffichageMensuel.Checked = True
        Me.CtrlParamGeneral1.CboHauteurLigne.SelectFirst()
        Me.CtrlParamGeneral1.CboNbMoisAAfficher.SelectFirst()
        Me.CtrlParamGeneral1.CboNbPeriodeJour.SelectFirst()
        Me.CtrlParamGeneral1.chkShowTelInAdresse.Checked = True
        Me.CtrlParamGeneral1.ChkShowTooltipEvt.Checked = True

    End Sub

    ''' <summary>
    ''' Opens the agency editor modally with the same settings object; the button is enabled only
    ''' with pro, as set in ShowParamFicheSociete.
    ''' </summary>
    Private Sub btnAgence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgence.Click
        Dim ctrlagences As New CtrlAgences
        ctrlagences.AppContext = m_AppContext
        ctrlagences.Performload()
        ctrlagences.ShowAgences()
        Dim frmagences As New FrmContainer(ctrlagences)
        frmagences.ShowDialog()
    End Sub


    ''' <summary>
    ''' Gives an immediate preview of the chosen sort in the list; the mode is stored only when
    ''' UpdateOrdreAffichageItem runs, and the checkbox is enabled only with pro.
    ''' </summary>
    Private Sub chkOrdreAlphabetique_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOrdreAlphabetique.CheckedChanged
        If Me.chkOrdreAlphabetique.Checked Then
            CtrlListBoxOrdreItem1.ModeClassementItem = ModeClassementItemEnum.ParOrdreAlphabetique

            CtrlListBoxOrdreItem1.ShowItems(Nothing)
        Else
            CtrlListBoxOrdreItem1.ModeClassementItem = ModeClassementItemEnum.ParOrdreAffichageClassique
            CtrlListBoxOrdreItem1.ShowItems(Nothing)
        End If
    End Sub


End Class
