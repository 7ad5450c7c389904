' A WinForms user control for entering or editing a payment against an invoice, hosted through
' IContainable. PerformLoad fills the payment-mode and invoice combo boxes. Picking an invoice
' reads its footer through the invoice service and the helper, which fills the invoice total and
' remaining-to-pay boxes and prefills the amount. ShowReglement copies CurrentReglement into the
' fields, PerformOK validates them with checkValues, and updateReglement copies them back. The
' flags EstUpdate and EstCreationAcompteFacture, with CurrentReglement, are shared state that
' changes both the totals shown and the over-payment rule.
Imports System.Text.RegularExpressions
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlReglement
    Implements IContainable

    ''' <summary>
    ''' Created in the constructor and used only to read invoice footers when an invoice is
    ''' selected.
    ''' </summary>
    Private m_svcFact2018 As IServiceFacture2018
    ''' <summary>
    ''' Computes the remaining amount shown in txtRestantARegler; it gets its AppContext through the
    ''' AppContext property setter.
    ''' </summary>
    Private m_helperFact2018 As New Facture2018Helper
    ''' <summary>
    ''' Created once, so CustomEvents hands out the same instance on every read.
    ''' </summary>
    Private myEvents As New ContainableEvents

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        m_svcFact2018 = ServiceFactory.CreateServiceFacture2018()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

#Region " Methodes propres à l'object "

    ''' <summary>
    ''' The result is checkValues' result unchanged; the error markers that checkValues set on
    ''' failing fields stay visible.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Dim bRetour As Boolean
        If checkValues() Then
            bRetour = True
        Else
            bRetour = False
        End If
        Return bRetour
    End Function

    ''' <summary>
    ''' Closing is never refused, even with unsaved edits.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

#End Region

#Region "Membre de conteneur"

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A fresh object is built on every read, so changes made to a returned instance are
            ' not kept.
            Dim cp As New ContainableProperties
            cp.Title = "Règlement "
            cp.BackColor = Color.Transparent
            cp.NoAcceptBouton = True
            Return cp
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

#End Region

#Region "Verif"

    Public Function checkValues() As Boolean
        Dim bRetour As Boolean
        bRetour = True

        ' And rather than AndAlso runs all three checks, so every invalid field gets its error
        ' marker in one pass.
        bRetour = bRetour And CheckLibelle() And CheckNumFacture() And CheckMontantReglement()

        Return bRetour
    End Function

    Public Function CheckLibelle() As Boolean
        Dim bRetour As Boolean
        bRetour = True

        ' Only an exactly empty label fails; a label of spaces passes.
        If txtLibelle.Text <> "" Then

        Else
            ErrorProvider1.SetError(txtLibelle, "Le libellé est obligatoire ")
            bRetour = False
        End If

        Return bRetour
    End Function

    Public Function CheckNumFacture() As Boolean
        Dim bRetour As Boolean = True

        ' An Id of zero or less counts as no selection.
        If CboFactEntete1.SelectedFactEntete2018 Is Nothing OrElse CboFactEntete1.SelectedFactEntete2018.Id <= 0 Then
            ErrorProvider1.SetError(CboFactEntete1, "Le n° de facture est obligatoire")
            bRetour = False
        Else

            Dim oFactEntete As FactEntete2018 = CboFactEntete1.SelectedFactEntete2018
            ' Credit notes in any of these four statuses are rejected, even though PerformLoad
            ' lets the combo list the Avoir type.
            If oFactEntete.Statut = StatutFactureEnum.AvoirBrouillon Or oFactEntete.Statut = StatutFactureEnum.AvoirEditer Or oFactEntete.Statut = StatutFactureEnum.AvoirAutoForDesactiveFacture Or oFactEntete.Statut = StatutFactureEnum.Avoir_desactiver Then
                ErrorProvider1.SetError(CboFactEntete1, "Impossible de saisir un règlement sur un avoir")
                bRetour = False
            Else
                ' Deactivated invoices and invoices created to cancel a credit note are rejected
                ' too; any other status passes.
                If oFactEntete.Statut = StatutFactureEnum.FactureAutoForDesactiveAvoir Or oFactEntete.Statut = StatutFactureEnum.FactureDesactivee Then
                    ErrorProvider1.SetError(CboFactEntete1, "Impossible de saisir un règlement sur une facture désactivé ou sur une facture d'annulation d'avoir")
                    bRetour = False
                End If
            End If
        End If


        Return bRetour
    End Function


    Public Function CheckMontantReglement() As Boolean
        Dim bRetour As Boolean
        bRetour = True

        If txtMontant.Text <> "" Then
            ' The box text itself is rewritten, so "12.50" becomes "12,50" before the regex sees
            ' it.
            txtMontant.Text = txtMontant.Text.Replace(".", ",")
            If CheckRegexDecimal(txtMontant.Text) Then
                ' The empty branch means only non-positive values fail, so "0,00" passes the regex
                ' but is rejected here.
                If CustomFonctionHelper.GetDecimalValue_FromString(txtMontant.Text) > 0 Then
                Else
                    ErrorProvider1.SetError(txtMontant, "Le montant doit être suppérieur à zéro")
                    bRetour = False
                End If
            Else
                ErrorProvider1.SetError(txtMontant, "Le format saisi est incorrect")
                bRetour = False
            End If

        Else
            ErrorProvider1.SetError(txtMontant, "Le montant est obligatoire")
            bRetour = False
        End If

        ' Only reached once the amount has parsed, because CheckMontantTotal parses it
        ' without checking.
        If bRetour Then
            bRetour = bRetour And CheckMontantTotal()
        End If

        Return bRetour
    End Function

    Public Function CheckMontantTotal() As Boolean
        Dim bRetour As Boolean
        bRetour = True
        'Créa
        If txtTotalFacture.Text <> "" AndAlso txtRestantARegler.Text <> "" Then
            'Update
            If m_EstUpdate Then
                ' When editing, a new amount no greater than the stored one always passes.
                If CustomFonctionHelper.GetDecimalValue_FromString(txtMontant.Text) <= m_CurrentReglement.Montant Then
                Else
                    ' CDec parses the box with the current culture; a remaining amount of zero
                    ' makes any increase fail.
                    If CDec(txtRestantARegler.Text) = 0 Then
                        bRetour = False
                        ErrorProvider1.SetError(txtMontant, "Le total des règlements saisies est supérieur au montant de la facture, enregistrement impossible")
                    Else
                        ' Otherwise the ceiling is the remaining amount plus the stored amount:
                        ' with 30,00 remaining and 20,00 stored, 45,00 passes and 55,00 fails.
                        If CustomFonctionHelper.GetDecimalValue_FromString(txtMontant.Text) > CDec(txtRestantARegler.Text) + m_CurrentReglement.Montant Then
                            bRetour = False
                            ErrorProvider1.SetError(txtMontant, "Le total des règlements saisies est supérieur au montant de la facture, enregistrement impossible")
                        End If
                    End If
                End If

            Else

                ' When creating a payment, the amount may not exceed the remaining amount: with
                ' 100,00 remaining, 100,01 fails.
                If CustomFonctionHelper.GetDecimalValue_FromString(txtMontant.Text) > CDec(txtRestantARegler.Text) Then
                    ErrorProvider1.SetError(txtMontant, "Le total des règlements saisies est supérieur au montant de la facture, enregistrement impossible")
                    bRetour = False
                End If

            End If

        End If


        Return bRetour
    End Function

    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        ' One or more digits, then optionally a comma and at least one digit: "12" and "12,5"
        ' match, while "12,", ",5" and "-3" do not.
        Dim regex As Regex = New Regex("^[0-9]\d*(\,\d+)?$")
        Return regex.IsMatch(_str)
    End Function

#End Region

#Region "EventHandlers"

    Private Sub txtLibelle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLibelle.TextChanged
        ' Clears the marker as soon as the user edits the field, so stale errors disappear before
        ' the next validation.
        ErrorProvider1.SetError(txtLibelle, String.Empty)
    End Sub

    ''' <summary>
    ''' Footers are looked up by invoice id; only when exactly one comes back is the total
    ''' refreshed, otherwise txtTotalFacture keeps its previous text.
    ''' </summary>
    Private Sub CboFactEntete20181_FactEntete2018Selected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboFactEntete1.FactEntete2018Selected
        If CboFactEntete1.SelectedFactEntete2018 IsNot Nothing Then
            Dim oFiltre As New FactPied2018Filtre
            oFiltre.IdFactEntete = CboFactEntete1.SelectedFactEntete2018.Id
            Dim oList As FactPied2018List = m_svcFact2018.GetFactPied2018ListByFiltre(oFiltre)

            Dim decAcompteDejaPayer As Decimal = Decimal.Zero
            If oList IsNot Nothing AndAlso oList.Count = 1 Then
                If Not m_EstCreationAcompteFacture Then
                    ' The total is NetAPayer plus ReductionSurTTC: 90 and 10 give 100 shown with
                    ' two decimals.
                    txtTotalFacture.Text = Format(oList(0).NetAPayer + oList(0).ReductionSurTTC, "0.00")
                Else
                    ' In deposit mode the deposit already paid is added as well; it stays zero
                    ' when the footer count is not one, which also lowers the remaining amount
                    ' computed below.
                    decAcompteDejaPayer = oList(0).AcompteAhrresDejaVerser
                    Dim decMontantAPayerAvecReglement As Decimal = oList(0).NetAPayer + decAcompteDejaPayer + oList(0).ReductionSurTTC
                    txtTotalFacture.Text = Format(decMontantAPayerAvecReglement, "0.00")

                End If
            End If

            ' The remaining amount comes from the helper; deposit mode adds back the same deposit
            ' figure used in the total.
            If Not m_EstCreationAcompteFacture Then
                'Cherche la somme des reglements sur la facture
                Dim decReglementsSureFacture As Decimal = m_helperFact2018.GetMontantRestantAPayerSurFacture(CboFactEntete1.SelectedFactEntete2018.Id)
                txtRestantARegler.Text = Format(decReglementsSureFacture, "0.00")
            Else
                Dim decReglementsSureFacture As Decimal = m_helperFact2018.GetMontantRestantAPayerSurFacture(CboFactEntete1.SelectedFactEntete2018.Id)
                'Ajout de l'acompte déjà verser
                txtRestantARegler.Text = Format(decReglementsSureFacture + decAcompteDejaPayer, "0.00")
            End If

            ' An amount already typed is kept, and only an empty box is filled. In deposit mode,
            ' where the box is disabled, this is one of the ways it gets a value.
            If txtMontant.Text = "" Then
                txtMontant.Text = txtRestantARegler.Text
            End If


        End If
        ' The marker is cleared even when the selection is Nothing.
        ErrorProvider1.SetError(CboFactEntete1, String.Empty)
    End Sub


    Private Sub txtMontant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMontant.TextChanged
        ErrorProvider1.SetError(txtMontant, String.Empty)
    End Sub


    Private Sub CboModeReglement1_ModeReglementSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboModeReglement1.ModeReglementSelected
        ErrorProvider1.SetError(CboModeReglement1, String.Empty)
    End Sub


#End Region

#Region "Ui"

    ''' <summary>
    ''' LstFactEnteteLiee and EstCreationAcompteFacture are read here, so they must be set before
    ''' this runs.
    ''' </summary>
    Public Sub PerformLoad()
        CboModeReglement1.ShowElementAucun = False
        CboModeReglement1.ShowModeReglements()
        CboModeReglement1.SelectFirst()

        CboFactEntete1.ShowElementAucun = False
        CboFactEntete1.RestrictionListTypeFacture.Add(FactureTypeEnum.Facture)
        CboFactEntete1.RestrictionListTypeFacture.Add(FactureTypeEnum.Avoir)
        ' A non-empty linked list limits the combo to those invoices; otherwise every invoice of
        ' the two allowed types is shown.
        If m_lstFactEnteteLiee IsNot Nothing AndAlso m_lstFactEnteteLiee.Count > 0 Then
            CboFactEntete1.ShowFactEntetes(m_lstFactEnteteLiee)
        Else
            CboFactEntete1.ShowFactEntetes()
        End If
        CboFactEntete1.SelectFirst()
        DTP_DateReglement.SetDateTime(Date.Now)

        ' In deposit mode the amount can only come from the invoice prefill or from ShowReglement.
        If m_EstCreationAcompteFacture Then
            txtMontant.Enabled = False
        End If

        ' The date picker stays disabled until ChkEstPointer is checked, through
        ' ChkEstPointer_CheckedChanged.
        DTP_DatePointage.Enabled = False
        DTP_DatePointage.SetDateTime(Date.Now)

    End Sub

    ''' <summary>
    ''' On load the id box is locked and focus goes to the label.
    ''' </summary>
    Private Sub CtrlControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        DesactiveChampsId()
        txtLibelle.Select()

    End Sub

#End Region

#Region "Get Set"

    ''' <summary>
    ''' When true, CheckMontantTotal uses the edit rule and reads m_CurrentReglement.Montant, so
    ''' CurrentReglement must be set too.
    ''' </summary>
    Private m_EstUpdate As Boolean = False
    Public Property EstUpdate() As Boolean
        Get
            Return m_EstUpdate
        End Get
        Set(ByVal value As Boolean)
            m_EstUpdate = value
        End Set
    End Property

    Private m_CurrentReglement As Reglement
    Public Property CurrentReglement() As Reglement
        Get
            Return m_CurrentReglement
        End Get
        Set(ByVal value As Reglement)
            m_CurrentReglement = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to an empty list, so PerformLoad shows all invoices unless a non-empty list is
    ''' assigned; assigning Nothing has the same effect.
    ''' </summary>
    Private m_lstFactEnteteLiee As FactEntete2018List = New FactEntete2018List
    Public Property LstFactEnteteLiee() As FactEntete2018List
        Get
            Return m_lstFactEnteteLiee
        End Get
        Set(ByVal value As FactEntete2018List)
            m_lstFactEnteteLiee = value
        End Set
    End Property


    Private m_AppContext As ParametrageGeneral
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value

            ' The value is forwarded to the helper so the remaining-amount lookups use the same
            ' context.
            m_helperFact2018.AppContext = m_AppContext
        End Set
    End Property

    ''' <summary>
    ''' Deposit mode adds the paid deposit to the totals, disables the amount box and saves the
    ''' payment as TypeReglementEnum.Acompte.
    ''' </summary>
    Private m_EstCreationAcompteFacture As Boolean = False
    Public Property EstCreationAcompteFacture() As Boolean
        Get
            Return m_EstCreationAcompteFacture
        End Get
        Set(ByVal value As Boolean)
            m_EstCreationAcompteFacture = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Throws when no payment is assigned instead of showing empty fields.
    ''' </summary>
    Public Sub ShowReglement()
        If m_CurrentReglement Is Nothing Then
            Throw New NullReferenceException("Aucune reglement assigné au control")
        End If
        txtId.Text = m_CurrentReglement.IdReglement
        txtLibelle.Text = m_CurrentReglement.Libelle
        ' Ids of zero or less and Date.MinValue leave the combo or date picker on its current
        ' value.
        If m_CurrentReglement.IdModeReglement > 0 Then
            CboModeReglement1.SelectModeReglementById(m_CurrentReglement.IdModeReglement)
        End If
        If m_CurrentReglement.IdFactEntete > 0 Then
            CboFactEntete1.SelectFactEntete2018ById(m_CurrentReglement.IdFactEntete)
        End If
        If m_CurrentReglement.DateReglement <> Date.MinValue Then
            DTP_DateReglement.SetDateTime(m_CurrentReglement.DateReglement)
        End If
        ' The amount is formatted with two decimals in the current culture, so it matches the
        ' comma format CheckRegexDecimal expects only when that culture uses a comma.
        txtMontant.Text = Format(m_CurrentReglement.Montant, "0.00")

        ChkEstPointer.Checked = m_CurrentReglement.EstPointer

        ' A payment that is not checked, or has no check date, shows today's date, and
        ' updateReglement will save that date back.
        If m_CurrentReglement.EstPointer AndAlso m_CurrentReglement.DatePointage <> Date.MinValue Then
            DTP_DatePointage.SetDateTime(m_CurrentReglement.DatePointage)
        Else
            DTP_DatePointage.SetDateTime(Date.Now)
        End If

    End Sub

    ''' <summary>
    ''' Run only after checkValues succeeds, since reading the amount throws on invalid text.
    ''' Creates a new payment with id 0 when none is set. Mode and invoice are overwritten only when
    ''' a selection exists.
    ''' </summary>
    Public Sub updateReglement()

        If m_CurrentReglement Is Nothing Then
            m_CurrentReglement = New Reglement
            m_CurrentReglement.IdReglement = 0
        End If

        m_CurrentReglement.Libelle = txtLibelle.Text

        If CboModeReglement1.SelectedModeReglement IsNot Nothing Then
            m_CurrentReglement.IdModeReglement = CboModeReglement1.SelectedModeReglement.Id
        End If

        If CboFactEntete1.SelectedFactEntete2018 IsNot Nothing Then
            m_CurrentReglement.IdFactEntete = CboFactEntete1.SelectedFactEntete2018.Id
        End If

        m_CurrentReglement.DateReglement = DTP_DateReglement.GetDateTime

        m_CurrentReglement.Montant = CustomFonctionHelper.GetDecimalValue_FromString(txtMontant.Text)

        If m_EstCreationAcompteFacture Then
            m_CurrentReglement.TypeReglement = TypeReglementEnum.Acompte
        Else
            m_CurrentReglement.TypeReglement = TypeReglementEnum.Classique
        End If

        m_CurrentReglement.EstPointer = ChkEstPointer.Checked
        ' The check date is saved whether or not the box is checked.
        m_CurrentReglement.DatePointage = DTP_DatePointage.GetDateTime()

    End Sub

    Public Sub DesactiveChampsId()
        txtId.Enabled = False
    End Sub


    ''' <summary>
    ''' The date can be edited only while the payment is marked as checked.
    ''' </summary>
    Private Sub ChkEstPointer_CheckedChanged(sender As Object, e As EventArgs) Handles ChkEstPointer.CheckedChanged
        DTP_DatePointage.Enabled = ChkEstPointer.Checked
    End Sub
End Class
