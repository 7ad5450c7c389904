' Edits one invoice, deposit invoice, credit note or quote held in a Facture2018 made of header,
' lines and foot, and prints it through report data prepared by Facture2018Helper. A new document
' is filled from a contract, a quote or a duplicated document, and a stored one is read from the
' service. PerformLoad needs AppContext set first; it loads the lookup lists and combos, then
' builds and binds the line collection. ShowFacture copies the record into the controls and needs
' the header and foot that PerformLoad creates. UpdateFacture reads the controls back, and the
' save and print paths then validate, change status and number, store, post to accounts and
' reload. The total, id and amount text boxes are shared state: RecalculeMontantTotalFacture
' writes them and the Get readers parse them back.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.Printing

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data


''' <summary>
''' Interaction logic for CtrlFactureWpf.xaml
''' </summary>
Public Class CtrlFactureWpf
    Inherits System.Windows.Controls.UserControl
    Implements IContainable
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Returned unchanged by CustomEvents on every read, so the container always gets the same
    ''' event object for the life of the control.
    ''' </summary>
    Private myEvents As New ContainableEvents  'implémentation de l'interface IContainable

    ''' <summary>
    ''' Ceiling on stored clients while m_AutorisePro is False:
    ''' VerifiyRestrictionClientAutorisationPro refuses a new client once the stored count reaches
    ''' it, so with 15 stored clients the sixteenth is refused.
    ''' </summary>
    Private m_nbClientrMaxVersionFree As Integer = 15
    ''' <summary>
    ''' Installer service, used only by PerformLoad to replace m_AutorisePro with the answer for the
    ''' registered user of the application context.
    ''' </summary>
    Private m_svcInstaller As IServiceInstaller
    ''' <summary>
    ''' Rights helper whose context follows the AppContext property; btnNewClient_Click asks it
    ''' whether the user holds the client creation right.
    ''' </summary>
    Private m_UserDroitHelper As New UtilisateurDroitHelper
    ''' <summary>
    ''' Shared helper for provisional and definitive numbers, saving, reloading complete documents,
    ''' posting to accounts and preparing reports; the AppContext setter keeps its context in step
    ''' with this control's.
    ''' </summary>
    Private m_Fact2018Helper As New Facture2018Helper

    ''' <summary>
    ''' Services are created from ServiceFactory in InitialiseInterface during construction, so they
    ''' exist before PerformLoad runs; btnNewClient_Click recreates the client service before
    ''' inserting.
    ''' </summary>
    Private m_svcLocalisation As IServiceLocalisation
    Private m_svcClient As IServiceClient
    Private m_svcFact2018 As IServiceFacture2018
    Private m_svcItem As IServiceItem
    Private m_svcTarification As IServiceTarification

    ''' <summary>
    ''' Lookup lists filled by PerformLoad; the accounting families, accounts, items and base
    ''' tariffs are handed to the line editor when a line is added, and the families and accounts
    ''' when a line is edited.
    ''' </summary>
    Private m_PaysList As PaysList
    Private m_LstFamilleComptable As FamilleComptableList
    Private m_LstCompteComptable As CompteComptableList
    Private m_LstTauxTva As TauxTVAList
    Private m_LstJournalComptable As JournalComptableList
    Private m_LstItem As ItemList
    Private m_LstTarifBaseItem As TarifsBaseItemList

    ''' <summary>
    ''' Keeps the manual numbering warning to one showing per control instance; it is raised just
    ''' before the warning is first shown.
    ''' </summary>
    Private m_MsgAlertNumerotationFactureDejaAfficher As Boolean = False

    Private m_IdFactEnteteFromFacture As Int32 = 0
    ''' <summary>
    ''' Lines bound to dataGridFactLigne. Sorting replaces it with a new instance, so each
    ''' replacement is followed by assigning it to the grid's ItemsSource again;
    ''' RefreshAndGetAllRowItem rebuilds it from the grid rows.
    ''' </summary>
    Private m_lstLigneFactureCollection As ObservableCollection(Of FactLigne2018) = New ObservableCollection(Of FactLigne2018)
    ''' <summary>
    ''' Marks controls that failed validation; the change handlers clear the mark on their own
    ''' control once the user edits it.
    ''' </summary>
    Private m_ErrorHelper As New ErrorHelperWPF
    ''' <summary>
    ''' Deposit and arrhes lines split off the contract lines by GetInfoFactureFromFactEntete; they
    ''' never reach the grid and only their total is written into the text before the lines.
    ''' </summary>
    Private m_LstLigneAcompteAhrresFromContrat As FactLigne2018List = New FactLigne2018List

    ''' <summary>
    ''' The document being edited. GetInfoFactureFromFactEntete makes sure it has a header, lines
    ''' and a foot, and saving or printing replaces the instance with the copy reloaded from
    ''' storage.
    ''' </summary>
    Public Property CurrentFacture2018 As Facture2018 = New Facture2018

    Private m_AppContext As ParametrageGeneral
    Private m_AutorisePro As Boolean = False
    ''' <summary>
    ''' Document kind read by PerformLoad to adapt the screen and by UpdateFacture to pick statuses;
    ''' ShowFacture overwrites it with the loaded header's type.
    ''' </summary>
    Private m_TypeFacture As Short = FactureTypeEnum.Facture

    ''' <summary>
    ''' Must be set before PerformLoad, whose first step reads it; the setter also passes the
    ''' context to both helpers so numbering, saving and rights checks use the same settings.
    ''' </summary>
    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
            m_Fact2018Helper.AppContext = m_AppContext
            m_UserDroitHelper.AppContext = m_AppContext
        End Set
    End Property

    ''' <summary>
    ''' The host can set it, but PerformLoad replaces it with the installer's answer whenever an
    ''' application context is present.
    ''' </summary>
    Public Property AutorisePro As Boolean
        Get
            Return m_AutorisePro
        End Get
        Set(value As Boolean)
            m_AutorisePro = value
        End Set
    End Property

    ''' <summary>
    ''' Prefill sources for a new document. GetInfoFactureFromFactEntete uses them only when the
    ''' current header is missing or has id 0, choosing the contract set first, then the quote set,
    ''' then the duplicate set, separately for header, foot and lines.
    ''' </summary>
    Public Property EnteteFactureFromContratLoc As FactEntete2018
    Public Property LstLigneFactureFromContratLoc As FactLigne2018List
    Public Property PiedFactureFromContratLoc As FactPied2018

    ''' <summary>
    ''' Quote sources: header and foot lose their ids, the header loses its number and edition date
    ''' and takes today as creation date with an end-of-month due date, and the lines lose their
    ''' ids.
    ''' </summary>
    Public Property EnteteFactureFromDevis As FactEntete2018
    Public Property LstLigneFactureFromDevis As FactLigne2018List
    Public Property PiedFactureFromFromDevis As FactPied2018

    ''' <summary>
    ''' Duplicate sources: reset like the quote set, with the header status also set back to
    ''' FacturePasAvalider and the contract id cleared, and the foot's deposit amount and linked
    ''' deposit invoices cleared.
    ''' </summary>
    Public Property EnteteFactureForDuplicateFacture As FactEntete2018
    Public Property LstLigneFactureForDuplicateFacture As FactLigne2018List
    Public Property PiedFactureForDuplicateFacture As FactPied2018

    ''' <summary>
    ''' Setting it after PerformLoad does not redo the captions, report model filter or disabled
    ''' controls that PerformLoad chose from it.
    ''' </summary>
    Public Property TypeFacture As Short
        Get
            Return m_TypeFacture
        End Get
        Set(value As Short)
            m_TypeFacture = value
        End Set
    End Property

    ''' <summary>
    ''' Copied into the container title each time Properties is read, so it has to be set before the
    ''' control is shown.
    ''' </summary>
    Public Property TitreFormulaire As String

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' Asks for confirmation unless the header is in one of six issued credit-note or invoice
    ''' statuses; deposit-invoice and quote statuses are not among them, so closing such a document
    ''' always asks. A missing header closes without asking. True lets the container close.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        If Not CurrentFacture2018.FactEntete Is Nothing _
            AndAlso CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.AvoirRembourse _
            AndAlso CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.AvoirEditerNonIntegre _
            AndAlso CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.AvoirIntegre _
            AndAlso CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.FacturePaye _
            AndAlso CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.FactureEditerNonIntegrer _
            AndAlso CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.FactureIntegre Then
            Dim msg As String = "Etes-vous certain de vouloir quitter ? " & Environment.NewLine & "Attention toutes les informations non enregistrées seront perdues"
            If MessageBox.Show(msg, "Fermeture écran", MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Runs the full validation, which also shows the collected error messages when it fails.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return checkValues()
    End Function

    ''' <summary>
    ''' Builds a new ContainableProperties on every read: no accept button, a visible close button
    ''' whose cancel text reads as closing, and TitreFormulaire as title.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim prop As New ContainableProperties
            prop.Title = TitreFormulaire
            prop.NoAcceptBouton = True
            prop.AffichageBoutonFermer = True
            prop.CancelButtonText = "Fermer"
            Return prop
        End Get
    End Property

    ''' <summary>
    ''' handles INotifyPropertyChanged events
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged  ' ajouté en implémentant INotifyPropertyChanged

    Protected Sub NotifyPropertyChanged(_nomProperty As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(_nomProperty))
    End Sub

    ''' <summary>
    ''' Runs every check and gathers all messages in one dialog. The non-short-circuit And makes
    ''' each Check function run even after an earlier one failed, so every faulty control gets
    ''' marked in one pass; AndAlso would stop at the first failure.
    ''' </summary>
    Public Function checkValues() As Boolean
        Dim isOk As Boolean = True
        Dim sterr = New System.Text.StringBuilder("Certains champs contiennent des erreurs :" & Environment.NewLine & Environment.NewLine)

        isOk = isOk And CheckClient(sterr) _
            And CheckAdresseClient(sterr) _
            And CheckAgence(sterr) _
            And CheckAdresseAgence(sterr)

        isOk = isOk And CheckDate(sterr) _
            And CheckNumFacture(sterr) _
            And CheckNumContrat(sterr) _
            And CheckAcompte(sterr) _
            And CheckModeleEdition(sterr)

        ' Line checks run last, so their messages follow the header and foot messages in the
        ' dialog.
        isOk = isOk And CheckLigneFacture(sterr)

        ' The dialog shows the heading plus one line per failure; nothing is shown when all checks
        ' pass.
        If Not isOk Then
            MessageBox.Show(sterr.ToString)
        End If

        Return isOk
    End Function

    ''' <summary>
    ''' Fails when no agency is selected or its id is zero or negative; the border around the combo
    ''' is marked rather than the combo itself.
    ''' </summary>
    Private Function CheckAgence(_sterr As System.Text.StringBuilder) As Boolean
        Dim _isOk As Boolean = True

        If CboAgence1.SelectedAgence Is Nothing OrElse CboAgence1.SelectedAgence.IdAgence <= 0 Then
            _sterr.AppendLine(" - L'agence émetrice de la facture est manquante ")
            m_ErrorHelper.SetCrontrolAddErreur(Border_CboAgence)
            _isOk = False
        End If

        Return _isOk
    End Function

    ''' <summary>
    ''' Fails when no client is selected or its id is zero or negative, marking the border around
    ''' the client combo.
    ''' </summary>
    Private Function CheckClient(_sterr As System.Text.StringBuilder) As Boolean
        Dim _isOk As Boolean = True

        If CboClient1.SelectedClient Is Nothing OrElse CboClient1.SelectedClient.idClient <= 0 Then
            _sterr.AppendLine(" - Le client est manquant ")
            m_ErrorHelper.SetCrontrolAddErreur(Border_CboClient)
            _isOk = False
        End If

        Return _isOk
    End Function

    ''' <summary>
    ''' Text made only of spaces counts as empty, and so does the placeholder text; Trim is applied
    ''' only to the empty test, so the placeholder must match exactly to be caught.
    ''' </summary>
    Private Function CheckAdresseClient(_sterr As System.Text.StringBuilder) As Boolean
        Dim _isOk As Boolean = True

        If Trim(txtCoordonneesClient.Text) = "" OrElse txtCoordonneesClient.Text = "Coordonnées affichées sur la facture" Then
            _sterr.AppendLine(" - Les coordonnées client sont manquantes ")
            m_ErrorHelper.SetCrontrolAddErreur(txtCoordonneesClient)
            _isOk = False
        End If

        Return _isOk
    End Function

    ''' <summary>
    ''' Same rule as the client coordinates, applied to the agency box.
    ''' </summary>
    Private Function CheckAdresseAgence(_sterr As System.Text.StringBuilder) As Boolean
        Dim _isOk As Boolean = True

        If Trim(txtCoordonneesAgence.Text) = "" OrElse txtCoordonneesAgence.Text = "Coordonnées affichées sur la facture" Then
            _sterr.AppendLine(" - Les coordonnées agence sont manquantes ")
            m_ErrorHelper.SetCrontrolAddErreur(txtCoordonneesAgence)
            _isOk = False
        End If

        Return _isOk
    End Function

    ''' <summary>
    ''' Both dates are checked separately, so missing creation and due dates give two messages; the
    ''' edition date is not required.
    ''' </summary>
    Private Function CheckDate(_sterr As System.Text.StringBuilder) As Boolean
        Dim _isOk As Boolean = True

        If DTP_CreationFacture.SelectedDate Is Nothing Then
            _sterr.AppendLine(" - La date de création facture est manquante ")
            m_ErrorHelper.SetCrontrolAddErreur(DTP_CreationFacture)
            _isOk = False
        End If

        If DTP_EcheanceFacture.SelectedDate Is Nothing Then
            _sterr.AppendLine(" - La date d'échéance facture est manquante ")
            m_ErrorHelper.SetCrontrolAddErreur(DTP_EcheanceFacture)
            _isOk = False
        End If

        Return _isOk
    End Function

    ''' <summary>
    ''' Only applies with manual numbering. A blank number fails. Otherwise the service returns
    ''' headers carrying the typed number: for an unsaved document any hit fails; for a saved one a
    ''' single hit fails only when it has another positive id, and two or more hits always fail with
    ''' a support message. A saved invoice 42 retyping its own number finds only itself and passes.
    ''' </summary>
    Private Function CheckNumFacture(_sterr As System.Text.StringBuilder) As Boolean
        Dim _isOk As Boolean = True

        ' IsChecked is a nullable Boolean; comparing it with False holds only for an explicit
        ' unchecked state, so an indeterminate box is treated like automatic numbering and skips
        ' the check.
        If chkNumerotationFactureAuto.IsChecked = False AndAlso txtNumFacture.Text = "" Then
            _sterr.AppendLine(" - La n° de facture est manquant")
            m_ErrorHelper.SetCrontrolAddErreur(txtNumFacture)
            _isOk = False
        ElseIf chkNumerotationFactureAuto.IsChecked = False Then
            Dim _filtre = New FactEntete2018Filtre
            _filtre.NumFacture = txtNumFacture.Text
            ' One service query per validation, made every time checkValues runs, which includes
            ' before each save and each print.
            Dim _lstEntete As FactEntete2018List = m_svcFact2018.GetFactEntete2018ListByFiltre(_filtre)

            If Not _lstEntete Is Nothing AndAlso _lstEntete.Count > 0 Then
                If CurrentFacture2018 Is Nothing OrElse CurrentFacture2018.FactEntete Is Nothing OrElse CurrentFacture2018.FactEntete.Id = 0 Then
                    _sterr.AppendLine(" - La n° de facture est déjà utilisé")
                    m_ErrorHelper.SetCrontrolAddErreur(txtNumFacture)
                    _isOk = False
                Else
                    If _lstEntete.Count = 1 Then
                        Dim _Entete = _lstEntete(0)
                        If _Entete.Id > 0 AndAlso _Entete.Id <> CurrentFacture2018.FactEntete.Id Then
                            _sterr.AppendLine(" - La n° de facture est déjà utilisé")
                            m_ErrorHelper.SetCrontrolAddErreur(txtNumFacture)
                            _isOk = False
                        End If
                    Else
                        _sterr.AppendLine(" - Ce n° de facture est déjà présent plusieurs fois dans la base, erreur, merci de contacter l'assistance")
                        m_ErrorHelper.SetCrontrolAddErreur(txtNumFacture)
                        _isOk = False
                    End If
                End If

            End If
        End If
        Return _isOk
    End Function

    ''' <summary>
    ''' An empty contract number passes; any other text must satisfy IsNumeric, which comes before
    ''' the implicit conversion of the text into IdMasterEvt in UpdateFacture on the save and print
    ''' paths.
    ''' </summary>
    Private Function CheckNumContrat(_sterr As System.Text.StringBuilder) As Boolean
        Dim _isOk As Boolean = True

        If txtNumContrat.Text <> "" Then
            If IsNumeric(txtNumContrat.Text) = False Then
                _sterr.AppendLine(" - Le n° de contrat ne peut être composé que de chiffre")
                m_ErrorHelper.SetCrontrolAddErreur(txtNumContrat)
                _isOk = False
            End If
        End If

        Return _isOk
    End Function

    ''' <summary>
    ''' Each ticked deposit invoice must be free or already linked to this document. Feet listing
    ''' its id are looked up: exactly one foot belonging to this document's header passes, as when
    ''' re-saving; exactly one foot of another header fails; no foot or several feet pass unless the
    ''' status equals AvoirUtilisePourFacturationReelle. A deposit without a positive id fails.
    ''' Amount checks run only when every link passes.
    ''' </summary>
    Private Function CheckAcompte(_sterr As System.Text.StringBuilder) As Boolean
        Dim _isOk As Boolean = True
        'Checker si la facture d'acompte n'est pas déjà integrée dans un avoir ou une autre facture
        Dim _lstFact As FactEntete2018List = CboFactureAcompteWpf.GetSelectedFactureList
        If Not _lstFact Is Nothing AndAlso _lstFact.Count > 0 Then
            Dim Found As Boolean
            For Each _fact In _lstFact
                Found = False
                If _fact.Id > 0 Then
                    'Chercher le pied ou est relier la facture d'acompte
                    Dim _filtrePied = New FactPied2018Filtre
                    ' The foot filter searches the feet whose linked deposit ids include this
                    ' deposit invoice's id.
                    _filtrePied.ListIdFactAcompte.Add(_fact.Id)
                    Dim _lstPied = m_svcFact2018.GetFactPied2018ListByFiltre(_filtrePied)
                    If Not _lstPied Is Nothing AndAlso _lstPied.Count = 1 Then
                        'On a trouvé le pied ou l'acompte est lié ! ( y compris si c'est lui même -> cas de modif )
                        If _lstPied(0).IdFactEntete = CurrentFacture2018.FactPied.IdFactEntete Then
                            Found = True
                        End If
                    Else
                        If _fact.Statut <> Facture2018ProgressStatusEnum.AvoirUtilisePourFacturationReelle Then
                            Found = True
                        End If
                    End If
                End If
                If Found = False Then
                    _isOk = False
                    _sterr.AppendLine(" - La facture d'acompte " & _fact.NumFacture & " est déjà utilisée dans une autre facture")
                    m_ErrorHelper.SetCrontrolAddErreur(CboFactureAcompteWpf)
                End If
            Next
        End If
        'Check des valeurs d'acompte / reglement Acompte

        If _isOk = True Then
            _isOk = _isOk And CheckMontantAcompte(_sterr)
        End If

        Return _isOk
    End Function

    ''' <summary>
    ''' Compares the deposit box with the lines' TTC total, taken before shipping and reductions:
    ''' with a TTC of 100.00 a deposit of 120.00 fails and 100.00 passes. An empty or unparsable
    ''' deposit box reads as 0 and passes.
    ''' </summary>
    Private Function CheckMontantAcompte(_sterr As System.Text.StringBuilder) As Boolean
        Dim _isOk As Boolean = True

        If GetAcompteDejaVerser() < 0 Then
            _sterr.AppendLine(" - L'Acompte ne peut pas être négatif")
            m_ErrorHelper.SetCrontrolAddErreur(txtAhrresAcompte)
            _isOk = False
        ElseIf GetAcompteDejaVerser() > 0 Then
            If GetAcompteDejaVerser() > GetTotalTTC() Then
                _sterr.AppendLine(" - L'Acompte ne peut pas être supérieur au montant de la facture")
                m_ErrorHelper.SetCrontrolAddErreur(txtAhrresAcompte)
                _isOk = False
            End If
        End If

        Return _isOk
    End Function

    ''' <summary>
    ''' A report model with a positive id must be chosen; the print methods cast this id to Short
    ''' when preparing the report.
    ''' </summary>
    Private Function CheckModeleEdition(_sterr As System.Text.StringBuilder) As Boolean
        Dim _isOk As Boolean = True

        If CboRapportTypeWpf1.SelectedRapportType Is Nothing OrElse CboRapportTypeWpf1.SelectedRapportType.id <= 0 Then
            _sterr.AppendLine(" - Le modèle d'impression est manquant ")
            m_ErrorHelper.SetCrontrolAddErreur(Border_CboRapportType)
            _isOk = False
        End If

        Return _isOk
    End Function

    ''' <summary>
    ''' Every grid row must be a FactLigne2018 with an article and a positive accounting article id.
    ''' The message is appended once per failing row, so three bad rows repeat it three times, and
    ''' no control is marked; an empty grid passes.
    ''' </summary>
    Private Function CheckLigneFacture(_sterr As System.Text.StringBuilder) As Boolean
        Dim _isOk As Boolean = True
        If Not dataGridFactLigne.Items Is Nothing AndAlso dataGridFactLigne.Items.Count > 0 Then
            Dim _fact As FactLigne2018
            For Each ligne In dataGridFactLigne.Items
                _fact = TryCast(ligne, FactLigne2018)
                If _fact Is Nothing OrElse _fact.Article Is Nothing OrElse _fact.IdArticleComptable <= 0 Then
                    _isOk = False
                    _sterr.AppendLine(" - Certaine(s) ligne(s) n'ont pas pas d'article comptable ")
                End If
            Next
        End If

        Return _isOk
    End Function

    ''' <summary>
    ''' A selection without a positive id is ignored. Otherwise the document's client is replaced,
    ''' the client coordinates box is rewritten from the client's address, dropping any manual text
    ''' there, and the deposit invoices offered are reloaded for that client.
    ''' </summary>
    Private Sub CboClient1_ClientSelected(sender As Object, e As EventArgs) Handles CboClient1.ClientSelected
        If Not CboClient1.SelectedClient Is Nothing AndAlso CboClient1.SelectedClient.idClient > 0 Then
            CurrentFacture2018.Client = CboClient1.SelectedClient
            txtCoordonneesClient.Text = GetCoordonneeAdresse(CurrentFacture2018.Client.Adresse, CurrentFacture2018.Client.Libelle)
            m_ErrorHelper.SetCrontrolRemoveErreur(Border_CboClient)
            ReloadCboFactureAcompte()
        End If
    End Sub

    Private Sub CboRapportTypeWpf1_TypeRapportSelected(sender As Object, e As galrarix.soltetia.CoreStd.EventSimpleIntegerEventArgs) Handles CboRapportTypeWpf1.TypeRapportSelected
        m_ErrorHelper.SetCrontrolRemoveErreur(Border_CboRapportType)
    End Sub

    ''' <summary>
    ''' Sums the TTC of the ticked deposit invoices, each taken from its foot, skipping a deposit
    ''' whose foot lookup does not return exactly one record. The sum is written with two decimals
    ''' in the current culture, and that write raises the box's TextChanged handler, which
    ''' recomputes the net; deposits of 120.00 and 80.00 give 200.00, and no selection writes 0.00.
    ''' </summary>
    Private Sub CboFactureAcompteWpf_FactureAcompteCheckedChanged(sender As Object, e As EventArgs) Handles CboFactureAcompteWpf.FactureAcompteCheckedChanged
        Dim lstFact As FactEntete2018List = CboFactureAcompteWpf.GetSelectedFactureList
        Dim TotalFacture As Decimal = 0D
        If Not lstFact Is Nothing AndAlso lstFact.Count > 0 Then
            For Each _fact In lstFact
                Dim filtre = New FactPied2018Filtre
                filtre.IdFactEntete = _fact.Id
                ' One service query per ticked deposit invoice, repeated on every tick change.
                Dim lstPied = m_svcFact2018.GetFactPied2018ListByFiltre(filtre)
                If Not lstPied Is Nothing AndAlso lstPied.Count = 1 Then
                    TotalFacture = TotalFacture + lstPied(0).TotalTTC
                End If
            Next
        End If
        txtAhrresAcompte.Text = Format(TotalFacture, "0.00")
    End Sub

    ''' <summary>
    ''' Does nothing without a selected client. Otherwise the deposit list is pointed at that
    ''' client, emptied, restricted to deposit invoices and shown again, then the deposit ids listed
    ''' in the current foot are ticked again.
    ''' </summary>
    Private Sub ReloadCboFactureAcompte()
        If Not CboClient1.SelectedClient Is Nothing Then
            CboFactureAcompteWpf.IdClient = CboClient1.SelectedClient.idClient
            CboFactureAcompteWpf.ClearListFactures()
            CboFactureAcompteWpf.TypeFacture = FactureTypeEnum.FactureAcompte
            CboFactureAcompteWpf.ShowFactures()

            If Not CurrentFacture2018 Is Nothing AndAlso Not CurrentFacture2018.FactPied Is Nothing Then
                CboFactureAcompteWpf.SelectFactureByListId(CurrentFacture2018.FactPied.LstIdFactAcompte)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A selection without a positive id is ignored; otherwise the seller agency is replaced and
    ''' the agency coordinates box is rewritten from its address, dropping manual text there.
    ''' </summary>
    Private Sub CboAgence1_AgenceSelected(sender As Object, e As EventArgs) Handles CboAgence1.AgenceSelected
        If Not CboAgence1.SelectedAgence Is Nothing AndAlso CboAgence1.SelectedAgence.IdAgence > 0 Then
            CurrentFacture2018.AgenceVendeur = CboAgence1.SelectedAgence
            txtCoordonneesAgence.Text = GetCoordonneeAdresse(CurrentFacture2018.AgenceVendeur.Adresse, CurrentFacture2018.AgenceVendeur.Libelle)
            m_ErrorHelper.SetCrontrolRemoveErreur(Border_CboAgence)
        End If
    End Sub

    ''' <summary>
    ''' These change handlers only clear the error mark validation put on their own control; nothing
    ''' is validated again until the next checkValues.
    ''' </summary>
    Private Sub txtCoordonneesClient_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtCoordonneesClient.TextChanged
        m_ErrorHelper.SetCrontrolRemoveErreur(txtCoordonneesClient)
    End Sub

    Private Sub txtCoordonneesAgence_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtCoordonneesAgence.TextChanged
        m_ErrorHelper.SetCrontrolRemoveErreur(txtCoordonneesAgence)
    End Sub

    Private Sub DTP_CreationFacture_SelectedDateChanged(sender As Object, e As SelectionChangedEventArgs) Handles DTP_CreationFacture.SelectedDateChanged
        m_ErrorHelper.SetCrontrolRemoveErreur(DTP_CreationFacture)
    End Sub

    Private Sub DTP_EcheanceFacture_SelectedDateChanged(sender As Object, e As SelectionChangedEventArgs) Handles DTP_EcheanceFacture.SelectedDateChanged
        m_ErrorHelper.SetCrontrolRemoveErreur(DTP_EcheanceFacture)
    End Sub

    ''' <summary>
    ''' Runs when automatic numbering is switched off, so IsChecked is not True here and the number
    ''' box is enabled. ShowFacture setting IsChecked to False also passes through this handler when
    ''' the box was checked.
    ''' </summary>
    Private Sub chkNumFactureManuel_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chkNumerotationFactureAuto.Unchecked
        If chkNumerotationFactureAuto.IsChecked = True Then
            txtNumFacture.IsEnabled = False
        Else

            ' Needs m_AppContext set. The warning about chronological numbering appears only when
            ' the application numbers automatically, and the flag is raised before showing so it
            ' appears once per control.
            If m_MsgAlertNumerotationFactureDejaAfficher = False AndAlso m_AppContext.CompteurFacture.UseNumerotationFactureAuto = True Then
                m_MsgAlertNumerotationFactureDejaAfficher = True
                MessageBox.Show("Attention, si vous décidez de numéroter manuellement les factures,le logiciel ne garantit plus la numérotation chronologique des factures")
            End If

            txtNumFacture.IsEnabled = True
        End If
    End Sub

    ''' <summary>
    ''' Disables the manual number box; for documents still awaiting validation UpdateFacture then
    ''' ignores its text and draws a provisional number.
    ''' </summary>
    Private Sub chkNumFactureManuel_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chkNumerotationFactureAuto.Checked
        If chkNumerotationFactureAuto.IsChecked = True Then
            txtNumFacture.IsEnabled = False
        Else
            txtNumFacture.IsEnabled = True
        End If
    End Sub

    Private Sub txtNumFacture_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs) Handles txtNumFacture.TextChanged
        m_ErrorHelper.SetCrontrolRemoveErreur(txtNumFacture)
    End Sub


    ''' <summary>
    ''' Applies committed cell edits to the line before the grid commits its own binding, so the
    ''' recalculation below already sees the new value. The edited row is taken from SelectedItem.
    ''' Numeric columns store the parsed text, an empty text giving 0; the label column keeps the
    ''' old label when the text is empty. A conversion error shows one generic message and skips the
    ''' recalculation.
    ''' </summary>
    Private Sub dataGridFactLigne_CellEditEnding(sender As Object, e As DataGridCellEditEndingEventArgs) Handles dataGridFactLigne.CellEditEnding
        Try
            If e.EditAction <> DataGridEditAction.Commit Then Return
            ' Both sides of each test read the DisplayIndex of a column, so the comparison still
            ' pairs a column with itself after the user reorders columns.
            If e.Column.DisplayIndex = colLibelle.DisplayIndex Then
                Dim _ligne As FactLigne2018 = TryCast(dataGridFactLigne.SelectedItem, FactLigne2018)
                Dim _TextBox As TextBox = TryCast(e.EditingElement, TextBox)
                If Not _ligne Is Nothing AndAlso Not _TextBox Is Nothing AndAlso _TextBox.Text <> "" Then
                    _ligne.LibelleLigne = _TextBox.Text
                End If

            End If

            If e.Column.DisplayIndex = colMontantUnit.DisplayIndex Then
                Dim _ligne As FactLigne2018 = TryCast(dataGridFactLigne.SelectedItem, FactLigne2018)
                Dim _TextBox As TextBox = TryCast(e.EditingElement, TextBox)
                If Not _ligne Is Nothing AndAlso Not _TextBox Is Nothing AndAlso _TextBox.Text <> "" Then
                    ' When a dot is present, commas are dropped as grouping characters; the dot
                    ' is then read as the decimal separator whatever the culture. For example,
                    ' "1,234.50" reads as 1234.50 and "12,5" as 12.5.
                    If _TextBox.Text.Contains(".") Then _TextBox.Text = _TextBox.Text.Replace(",", "")
                    _ligne.MontantUnitaire = CustomFonctionHelper.GetDecimalValue_FromString(_TextBox.Text)
                Else
                    _ligne.MontantUnitaire = 0
                End If
            End If

            ' Same comma handling as the price column; RecalculeMontantTotalFacture applies the
            ' percentage only when it lies strictly between 0 and 100.
            If e.Column.DisplayIndex = colReduc.DisplayIndex Then
                Dim _ligne As FactLigne2018 = TryCast(dataGridFactLigne.SelectedItem, FactLigne2018)
                Dim _TextBox As TextBox = TryCast(e.EditingElement, TextBox)
                If _TextBox.Text.Contains(".") Then _TextBox.Text = _TextBox.Text.Replace(",", "")
                If Not _ligne Is Nothing AndAlso Not _TextBox Is Nothing AndAlso _TextBox.Text <> "" Then
                    _ligne.PourcentageReduction = CustomFonctionHelper.GetDecimalValue_FromString(_TextBox.Text)
                Else
                    _ligne.PourcentageReduction = 0
                End If
            End If

            ' Quantities may be fractional; the grid's display format limits the shown decimals,
            ' not the value stored in the line.
            If e.Column.DisplayIndex = colQty.DisplayIndex Then
                Dim _ligne As FactLigne2018 = TryCast(dataGridFactLigne.SelectedItem, FactLigne2018)
                Dim _TextBox As TextBox = TryCast(e.EditingElement, TextBox)
                If _TextBox.Text.Contains(".") Then _TextBox.Text = _TextBox.Text.Replace(",", "")
                If Not _ligne Is Nothing AndAlso Not _TextBox Is Nothing AndAlso _TextBox.Text <> "" Then
                    _ligne.Quantite = CustomFonctionHelper.GetDecimalValue_FromString(_TextBox.Text)
                Else
                    _ligne.Quantite = 0
                End If
            End If

            ' The rate is a percentage: 20 gives 2.00 of tax on a net line of 10.00.
            If e.Column.DisplayIndex = colTva.DisplayIndex Then
                Dim _ligne As FactLigne2018 = TryCast(dataGridFactLigne.SelectedItem, FactLigne2018)
                Dim _TextBox As TextBox = TryCast(e.EditingElement, TextBox)
                If _TextBox.Text.Contains(".") Then _TextBox.Text = _TextBox.Text.Replace(",", "")
                If Not _ligne Is Nothing AndAlso Not _TextBox Is Nothing AndAlso _TextBox.Text <> "" Then
                    _ligne.TauxTva = CustomFonctionHelper.GetDecimalValue_FromString(_TextBox.Text)
                Else
                    _ligne.TauxTva = 0
                End If
            End If

            ' Rows are copied back into the collection, with the header id stamped on each, before
            ' the totals are computed from the grid.
            RefreshAndGetAllRowItem()
            RecalculeMontantTotalFacture()
        Catch ex As Exception
            MessageBox.Show("une erreur s'est produite dans la conversion de valeurs de la grille")
        End Try
    End Sub

    ''' <summary>
    ''' Runs whether the row edit is committed or cancelled, and re-syncs and recomputes only when a
    ''' line is selected.
    ''' </summary>
    Private Sub dataGridFactLigne_RowEditEnding(sender As Object, e As DataGridRowEditEndingEventArgs) Handles dataGridFactLigne.RowEditEnding
        Dim _ligne As FactLigne2018 = TryCast(dataGridFactLigne.SelectedItem, FactLigne2018)
        If Not _ligne Is Nothing Then
            RefreshAndGetAllRowItem()
            RecalculeMontantTotalFacture()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds m_lstLigneFactureCollection from the grid rows and stamps the current header id on
    ''' each line, so CurrentFacture2018.FactEntete must exist. Rows are first copied to a separate
    ''' list because the grid normally shows this same collection, and clearing it also empties
    ''' dataGridFactLigne.Items. Rows that are not FactLigne2018, such as a new-item placeholder,
    ''' are skipped.
    ''' </summary>
    Private Sub RefreshAndGetAllRowItem()
        Dim _lst = New FactLigne2018List

        If Not dataGridFactLigne.Items Is Nothing AndAlso dataGridFactLigne.Items.Count > 0 Then
            Dim _fact As FactLigne2018
            For Each ligne In dataGridFactLigne.Items
                _fact = TryCast(ligne, FactLigne2018)
                If Not _fact Is Nothing Then
                    _fact.IdFactEntete = CurrentFacture2018.FactEntete.Id
                    _lst.Add(_fact)
                End If
            Next
        End If

        m_lstLigneFactureCollection.Clear()

        If Not _lst Is Nothing AndAlso _lst.Count > 0 Then
            For Each Ligne In _lst
                m_lstLigneFactureCollection.Add(Ligne)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Every change to this box recomputes the net; RecalculeMontantTotalFacture writes this box
    ''' back with two decimals, which calls this handler again only when that text differs.
    ''' </summary>
    Private Sub txtAhrresAcompte_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs) Handles txtAhrresAcompte.TextChanged
        RecalculeMontantTotalFacture()
        m_ErrorHelper.SetCrontrolRemoveErreur(txtAhrresAcompte)
    End Sub

    Private Sub txtFraisExpedition_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs) Handles txtFraisExpedition.TextChanged
        RecalculeMontantTotalFacture()
        m_ErrorHelper.SetCrontrolRemoveErreur(txtFraisExpedition)
    End Sub

    Private Sub txtNumContrat_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs) Handles txtNumContrat.TextChanged
        m_ErrorHelper.SetCrontrolRemoveErreur(txtNumContrat)
    End Sub

    Private Sub txtReductionTTC_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs) Handles txtReductionSurTTC.TextChanged
        RecalculeMontantTotalFacture()

        m_ErrorHelper.SetCrontrolRemoveErreur(txtReductionSurTTC)
    End Sub

    ''' <summary>
    ''' Prepares the screen; needs AppContext and, for a stored document, CurrentFacture2018 with
    ''' its header. Formats and type-specific captions come first, then default texts and lookup
    ''' lists, then combos filled with their first entry selected, so GetInfoFactureFromFactEntete
    ''' can reselect agency and client by id. Its deposit lines feed
    ''' AjouteInRemarqueLigneAompteContratLoc and its header status drives
    ''' VerrouilleControlNonModifiable; the deposit list is configured last.
    ''' </summary>
    Public Sub PerformLoad()
        'Réglages format Quantité et Prix
        If m_AppContext.LimiteA2Decimal Then
            ' Quantity, unit price and line total show two decimals with LimiteA2Decimal and four
            ' otherwise; the stored values keep their full precision.
            colQty.Binding.StringFormat = "{0:n2}"
            colMontantUnit.Binding.StringFormat = "{0:n2}"
            colTotalHT.Binding.StringFormat = "{0:n2}"
        Else
            colQty.Binding.StringFormat = "{0:n4}"
            colMontantUnit.Binding.StringFormat = "{0:n4}"
            colTotalHT.Binding.StringFormat = "{0:n4}"
        End If
        'Charger les listes de ComboBox
        If m_TypeFacture = FactureTypeEnum.Facture Then
            ' Each document type limits the report models offered and relabels or disables
            ' controls: credit notes and deposit invoices cannot take deposit invoices, quotes
            ' cannot be posted to accounts, and deposit invoices carry no shipping fees.
            CboRapportTypeWpf1.UniquementModelesFactures = True
            lblLibelleTotal.Text = "Net à payer"

        ElseIf m_TypeFacture = FactureTypeEnum.Avoir Then
            CboRapportTypeWpf1.UniquementModelesAvoirs = True

            lblAcompte.IsEnabled = False
            CboFactureAcompteWpf.IsEnabled = False
            lblLibelleTotal.Text = "Net à Déduire"
        ElseIf m_TypeFacture = FactureTypeEnum.Devis Then
            CboRapportTypeWpf1.UniquementModelesDevis = True

            lblLibelleTotal.Text = "Net à payer"
            chkIntegreEnCompta.IsChecked = False
            chkIntegreEnCompta.IsEnabled = False

            lblDateFacture.Text = "Date Devis"
            lblNumFacture.Text = "N° de Devis"
        ElseIf m_TypeFacture = FactureTypeEnum.FactureAcompte Then
            CboRapportTypeWpf1.UniquementModelesFactures = True

            lblLibelleTotal.Text = "Net à payer"
            lblAcompte.IsEnabled = False
            CboFactureAcompteWpf.IsEnabled = False
            txtFraisExpedition.IsEnabled = False
            lblFraisExpedition.IsEnabled = False
        End If

        'Charger les valeurs par défaut depuis les réglages dans l'appcontext ici
        If Not m_AppContext Is Nothing Then
            ' Default legal and footer texts come from the settings; ShowFacture later replaces
            ' them with the document's own texts.
            txtMentionLegales.Text = m_AppContext.FactureTextMentionLegale
            txtPiedFacture.Text = m_AppContext.FactureTextPied
            ' Replaces any AutorisePro value the host set before PerformLoad.
            m_AutorisePro = m_svcInstaller.GetAutaurisationPro(m_AppContext.CurrentUserRegister)
        Else
            txtMentionLegales.Text = "En votre aimable règlement" & Environment.NewLine _
                                    & "Net sans escompte" & Environment.NewLine _
                                    & "Pénalités de retard : 1% par mois de retard" & Environment.NewLine _
                                    & "Indemnité forfaitaire pour frais de recouvrement 40 Eur"
        End If


        ' Lists are read from the services on every PerformLoad and kept for the line editor
        ' dialogs.
        m_LstFamilleComptable = m_svcFact2018.GetFamilleComptableList
        m_LstCompteComptable = m_svcFact2018.GetCompteComptableList
        m_LstTauxTva = m_svcFact2018.GetTauxTVAList
        m_LstJournalComptable = m_svcFact2018.GetJournalComptableList
        m_PaysList = m_svcLocalisation.GetPaysList(False)
        m_LstItem = m_svcItem.GetItemList(m_AppContext.ModeClassementItem)
        m_LstTarifBaseItem = m_svcTarification.GetTarifBaseItemList

        ' Combos are filled without a none entry and their first item selected, so a new document
        ' starts with a model, a client and an agency chosen.
        CboRapportTypeWpf1.ShowElementAucun = False
        CboRapportTypeWpf1.ShowRapportType()
        CboRapportTypeWpf1.SelectFirst()

        CboClient1.ShowElementAucun = False
        CboClient1.ShowClients()
        CboClient1.SelectFirst()

        CboAgence1.ShowElementAucun = False
        CboAgence1.ShowAgence()
        CboAgence1.SelectFirst()

        DTP_CreationFacture.SelectedDate = Date.Now
        ' Due date defaults to the last day of the current month: on 15 March, the first of March
        ' plus one month is 1 April, and one day less gives 31 March.
        DTP_EcheanceFacture.SelectedDate = (New Date(Date.Now.Year, Date.Now.Month, 1)).AddMonths(1).AddDays(-1)

        'Conditions factures d'acomptes
        If Not CboClient1.SelectedClient Is Nothing Then
            CboFactureAcompteWpf.IdClient = CboClient1.SelectedClient.idClient
        End If
        ' GetInfoFactureFromFactEntete rethrows on load errors, so the steps after it do not run
        ' when the document cannot be loaded.
        GetInfoFactureFromFactEntete()
        AjouteInRemarqueLigneAompteContratLoc()
        VerrouilleControlNonModifiable()
        CboFactureAcompteWpf.AppContext = m_AppContext
        CboFactureAcompteWpf.TypeFacture = FactureTypeEnum.FactureAcompte
        ' Used deposit invoices are listed too, so deposit invoices already linked to this
        ' document stay visible and tickable.
        CboFactureAcompteWpf.UniquementAcompteNonUtiliser = False
        CboFactureAcompteWpf.ShowElementAucun = False
        CboFactureAcompteWpf.ShowFactures()
    End Sub

    ''' <summary>
    ''' Condition les controles non modifiables en fonction du Statut de la facture en cours d'édition
    ''' </summary>
    Private Sub VerrouilleControlNonModifiable()
        ' Starts unlocked; a saved document in an issued, paid, deducted or posted status is
        ' locked, while a new document with id 0 never is.
        Dim AutorisaitonModification As Boolean = True   'modèle par défaut
        If Not CurrentFacture2018 Is Nothing Then

            'Si on est sur une facture / facture d'acompte dejà créée
            If CurrentFacture2018.FactEntete.Id > 0 Then
                If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureIntegre _
            OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirRembourse _
            OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirIntegre _
            OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteIntegre _
            OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePaye _
            OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePayeAcompteDeduite _
            OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirEditerNonIntegre _
            OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureEditerNonIntegrer _
            OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEditerNonIntegrer Then
                    AutorisaitonModification = False
                End If
            End If

            If AutorisaitonModification = False Then
                ' An invoice edited but not posted keeps its client open when no deposit invoice is
                ' deducted in it: UpdateModificationAutoriseInFactureIntegree still writes that client.
                If CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.FactureEditerNonIntegrer _
                    OrElse CurrentFacture2018.FactPied Is Nothing OrElse CurrentFacture2018.FactPied.LstIdFactAcompte.Count > 0 Then
                    CboClient1.IsEnabled = False
                    btnNewClient.IsEnabled = False
                End If
                ' The locked set covers deposit ticking, number, numbering mode, adding lines and
                ' shipping fees; other fields stay editable and their changes reach storage
                ' through the partial update on save.
                CboFactureAcompteWpf.AutoriseModifCheckBoxState = False
                txtNumFacture.IsEnabled = False
                chkNumerotationFactureAuto.IsEnabled = False
                BtnAddLigne.IsEnabled = False
                txtFraisExpedition.IsEnabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes sure CurrentFacture2018 has a header, lines and a foot and binds the lines to the
    ''' grid. A header missing or with id 0 means a new document, built from the prefill properties
    ''' if any; a positive id means a stored document whose lines and single foot are read from the
    ''' service. Lines end sorted by OrdreLigneSurFacture. Any error shows its message and is
    ''' rethrown as a NullReferenceException.
    ''' </summary>
    Private Sub GetInfoFactureFromFactEntete()
        Try
            If CurrentFacture2018 Is Nothing Then CurrentFacture2018 = New Facture2018
            ' A new document always starts from fresh header, lines and foot, even when the caller
            ' supplied a header with id 0.
            If CurrentFacture2018.FactEntete Is Nothing OrElse CurrentFacture2018.FactEntete.Id = 0 Then
                CurrentFacture2018.FactEntete = New FactEntete2018
                CurrentFacture2018.FactLignes = New FactLigne2018List
                CurrentFacture2018.FactPied = New FactPied2018

                ' A prefill header assigned just below replaces this header, and with it the type
                ' set here, so the prefill header's own type applies.
                CurrentFacture2018.FactEntete.TypeFacture = m_TypeFacture

                ' The contract header is taken as given, id and status included, and the combos
                ' are pointed at its agency and client.
                If Not EnteteFactureFromContratLoc Is Nothing Then
                    CurrentFacture2018.FactEntete = EnteteFactureFromContratLoc
                    CboAgence1.SelectAgenceById(CurrentFacture2018.FactEntete.IdAgenceVendeur)
                    CboClient1.SelectClientById(CurrentFacture2018.FactEntete.IdClientFacturer)

                ElseIf Not EnteteFactureFromDevis Is Nothing Then
                    CurrentFacture2018.FactEntete = EnteteFactureFromDevis
                    CurrentFacture2018.FactEntete.Id = 0
                    CurrentFacture2018.FactEntete.NumFacture = ""
                    CurrentFacture2018.FactEntete.DateCreation = Date.Now
                    CurrentFacture2018.FactEntete.DateEcheance = (New Date(Date.Now.Year, Date.Now.Month, 1)).AddMonths(1).AddDays(-1)
                    CurrentFacture2018.FactEntete.DateEdition = Nothing
                    CboAgence1.SelectAgenceById(CurrentFacture2018.FactEntete.IdAgenceVendeur)
                    CboClient1.SelectClientById(CurrentFacture2018.FactEntete.IdClientFacturer)

                ElseIf Not EnteteFactureForDuplicateFacture Is Nothing Then
                    CurrentFacture2018.FactEntete = EnteteFactureForDuplicateFacture
                    CurrentFacture2018.FactEntete.Id = 0
                    CurrentFacture2018.FactEntete.NumFacture = ""
                    CurrentFacture2018.FactEntete.IdMasterEvt = 0
                    ' Duplicated documents restart as not yet validated and lose their contract
                    ' link.
                    CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePasAvalider
                    CurrentFacture2018.FactEntete.DateCreation = Date.Now
                    CurrentFacture2018.FactEntete.DateEcheance = (New Date(Date.Now.Year, Date.Now.Month, 1)).AddMonths(1).AddDays(-1)
                    CurrentFacture2018.FactEntete.DateEdition = Nothing
                    CboAgence1.SelectAgenceById(CurrentFacture2018.FactEntete.IdAgenceVendeur)
                    CboClient1.SelectClientById(CurrentFacture2018.FactEntete.IdClientFacturer)
                End If

                ' The foot follows the same contract, quote, duplicate priority, chosen
                ' independently of the header.
                If Not PiedFactureFromContratLoc Is Nothing Then
                    CurrentFacture2018.FactPied = PiedFactureFromContratLoc
                ElseIf Not PiedFactureFromFromDevis Is Nothing Then
                    CurrentFacture2018.FactPied = PiedFactureFromFromDevis
                    CurrentFacture2018.FactPied.IdFactEntete = 0
                    CurrentFacture2018.FactPied.Id = 0
                ElseIf Not PiedFactureForDuplicateFacture Is Nothing Then
                    CurrentFacture2018.FactPied = PiedFactureForDuplicateFacture
                    CurrentFacture2018.FactPied.IdFactEntete = 0
                    CurrentFacture2018.FactPied.Id = 0
                    ' A duplicate carries no deposits over: the deposit amount and the linked
                    ' deposit invoices are cleared.
                    CurrentFacture2018.FactPied.AcompteAhrresDejaVerser = 0
                    CurrentFacture2018.FactPied.LstIdFactAcompte.Clear()
                End If

                ' Emptied on each load so deposit lines from an earlier load are not counted
                ' again.
                m_LstLigneAcompteAhrresFromContrat.Clear()

                If Not LstLigneFactureFromContratLoc Is Nothing AndAlso LstLigneFactureFromContratLoc.Count > 0 Then
                    Dim _LstLigne As New FactLigne2018List

                    For Each _ligne In LstLigneFactureFromContratLoc
                        ' Deposit and arrhes lines leave the editable list; a contract with three
                        ' article lines and one deposit line shows three rows, and the deposit
                        ' reappears only as text before the lines.
                        If _ligne.TypeLigne <> TypeLigneFactureEnum.Acompte AndAlso _ligne.TypeLigne <> TypeLigneFactureEnum.Arrhes Then
                            _LstLigne.Add(_ligne)
                        Else
                            m_LstLigneAcompteAhrresFromContrat.Add(_ligne)
                        End If
                    Next
                    ' The property now holds the filtered list, so it no longer includes the
                    ' deposit lines.
                    LstLigneFactureFromContratLoc = _LstLigne
                    m_lstLigneFactureCollection = New ObservableCollection(Of FactLigne2018)(LstLigneFactureFromContratLoc)

                Else
                    ' Line ids and header ids are reset so the lines carry no link to the records
                    ' of the quote or duplicated document.
                    If Not LstLigneFactureFromDevis Is Nothing AndAlso LstLigneFactureFromDevis.Count > 0 Then
                        For Each _ligne In LstLigneFactureFromDevis
                            _ligne.Id = 0
                            _ligne.IdFactEntete = 0
                        Next
                        m_lstLigneFactureCollection = New ObservableCollection(Of FactLigne2018)(LstLigneFactureFromDevis)
                    ElseIf Not LstLigneFactureForDuplicateFacture Is Nothing AndAlso LstLigneFactureForDuplicateFacture.Count > 0 Then
                        For Each _ligne In LstLigneFactureForDuplicateFacture
                            _ligne.Id = 0
                            _ligne.IdFactEntete = 0
                        Next
                        m_lstLigneFactureCollection = New ObservableCollection(Of FactLigne2018)(LstLigneFactureForDuplicateFacture)
                    Else
                        ' Without prefill the grid starts from the empty lines list created above.
                        m_lstLigneFactureCollection = New ObservableCollection(Of FactLigne2018)(CurrentFacture2018.FactLignes)
                    End If
                End If
                ' LINQ ordering builds a new collection instance, which is bound to the grid
                ' further down.
                m_lstLigneFactureCollection = New ObservableCollection(Of FactLigne2018)(From obj As FactLigne2018 In m_lstLigneFactureCollection Order By obj.OrdreLigneSurFacture)
            Else
                Dim _filtre = New FactLigne2018Filtre
                _filtre.IdFactEntete = CurrentFacture2018.FactEntete.Id
                ' A Nothing result from the service becomes an empty list so the grid can still be
                ' bound.
                CurrentFacture2018.FactLignes = m_svcFact2018.GetFactLigne2018ListByFiltre(_filtre)
                If CurrentFacture2018.FactLignes Is Nothing Then CurrentFacture2018.FactLignes = New FactLigne2018List

                Dim _filtrePied = New FactPied2018Filtre
                _filtrePied.IdFactEntete = CurrentFacture2018.FactEntete.Id
                Dim _lstPied = m_svcFact2018.GetFactPied2018ListByFiltre(_filtrePied)
                ' Exactly one foot is expected. A Nothing result keeps the current foot or creates
                ' an empty one; any other count, zero included, throws.
                If Not _lstPied Is Nothing AndAlso _lstPied.Count = 1 Then
                    CurrentFacture2018.FactPied = _lstPied(0)
                Else
                    If _lstPied Is Nothing Then
                        If CurrentFacture2018.FactPied Is Nothing Then CurrentFacture2018.FactPied = New FactPied2018
                    Else
                        Throw New NullReferenceException("Erreur : plusieurs pied de facture ratachés à cette facture , Merci de contacter l'assitance")
                    End If
                End If
                m_lstLigneFactureCollection = New ObservableCollection(Of FactLigne2018)(CurrentFacture2018.FactLignes)
                m_lstLigneFactureCollection = New ObservableCollection(Of FactLigne2018)(From obj As FactLigne2018 In m_lstLigneFactureCollection Order By obj.OrdreLigneSurFacture)
            End If

            ' The grid is bound here and again wherever the collection instance is replaced later.
            dataGridFactLigne.ItemsSource = m_lstLigneFactureCollection

            ' Totals are recomputed from the bound lines and overwrite the total boxes.
            RecalculeMontantTotalFacture()
        Catch ex As Exception
            MessageBox.Show("Erreur lors du chargement des paramètres de la facture, code erreur : " & Environment.NewLine & ex.Message)
            Throw New NullReferenceException("Merci de contacter l'assitance")
        End Try
    End Sub

    ''' <summary>
    ''' Appends the deposits and arrhes taken from contract lines to the text shown before the
    ''' lines, as a total with two decimals and the currency's short label. Absolute values are
    ''' summed, so lines of -100.00 and 50.00 give 150.00; nothing is added when the total is 0.
    ''' Each call appends again, and PerformLoad calls it once.
    ''' </summary>
    Public Sub AjouteInRemarqueLigneAompteContratLoc()
        If Not m_LstLigneAcompteAhrresFromContrat Is Nothing AndAlso m_LstLigneAcompteAhrresFromContrat.Count > 0 Then
            Dim TotalAcompte As Decimal = 0D
            For Each _AcompteLigne In m_LstLigneAcompteAhrresFromContrat
                TotalAcompte = TotalAcompte + Math.Abs(_AcompteLigne.TotalTTC)
            Next

            If TotalAcompte > 0 Then

                txtTexteAvantLigne.Text = txtTexteAvantLigne.Text & Environment.NewLine & "Acompte / Arrhes déjà versé : "
                txtTexteAvantLigne.Text = txtTexteAvantLigne.Text & Format(TotalAcompte, "0.00") & " " & DeviseEnumTools.GetLibelleCourtLettre(m_AppContext.Devise)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the XAML controls, then creates the services; no data is loaded until PerformLoad.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        InitialiseInterface()
    End Sub

    Private Sub InitialiseInterface()
        m_svcClient = ServiceFactory.CreateServiceClient
        m_svcFact2018 = ServiceFactory.CreateServiceFacture2018
        m_svcLocalisation = ServiceFactory.CreateServiceLocalisation
        m_svcItem = ServiceFactory.CreateServiceItem
        m_svcTarification = ServiceFactory.CreateServiceTarification
        m_svcInstaller = ServiceFactory.CreateServiceInstaller


    End Sub

    ''' <summary>
    ''' Copies CurrentFacture2018 into the controls and throws when the header or foot is missing.
    ''' Totals come from the stored foot rather than from the lines, so they show what was saved
    ''' until the next recalculation. Ids go into txtIdEntete and txtIdPied, which UpdateFacture
    ''' reads back.
    ''' </summary>
    Public Sub ShowFacture()
        ' On vérifie que la facture ne soit pas nulle car la facture ou le pied sont crée lors du loadcontrol
        If CurrentFacture2018 Is Nothing OrElse CurrentFacture2018.FactEntete Is Nothing OrElse CurrentFacture2018.FactPied Is Nothing Then
            Throw New NullReferenceException("Aucune facture assignée au control")
        Else
            ' The document's own type replaces whatever TypeFacture the host set, so printing and
            ' saving follow the loaded type.
            m_TypeFacture = CurrentFacture2018.FactEntete.TypeFacture
            'chargement controles client / agence
            If CurrentFacture2018.FactEntete.IdClientFacturer > 0 Then
                ' After selection by id, the document's Client is refreshed from the combo; an id
                ' unknown to the combo leaves the previous Client.
                CboClient1.SelectClientById(CurrentFacture2018.FactEntete.IdClientFacturer)
                If Not CboClient1.SelectedClient Is Nothing Then
                    CurrentFacture2018.Client = CboClient1.SelectedClient
                End If
            End If

            If CurrentFacture2018.FactEntete.IdAgenceVendeur > 0 Then
                CboAgence1.SelectAgenceById(CurrentFacture2018.FactEntete.IdAgenceVendeur)
                If Not CboAgence1.SelectedAgence Is Nothing Then
                    CurrentFacture2018.AgenceVendeur = CboAgence1.SelectedAgence
                End If
            End If

            'chargement coordonnees
            If Not CurrentFacture2018.FactEntete.CoordonneeClientSurFacture Is Nothing AndAlso CurrentFacture2018.FactEntete.CoordonneeClientSurFacture <> "" Then
                txtCoordonneesClient.Text = CurrentFacture2018.FactEntete.CoordonneeClientSurFacture
            End If

            If Not CurrentFacture2018.FactEntete.CoordonneeAgenceSurFacture Is Nothing AndAlso CurrentFacture2018.FactEntete.CoordonneeAgenceSurFacture <> "" Then
                txtCoordonneesAgence.Text = CurrentFacture2018.FactEntete.CoordonneeAgenceSurFacture
            End If


            ' The integer is converted to text here and parsed back with CInt by UpdateFacture.
            txtIdEntete.Text = CurrentFacture2018.FactEntete.Id
            ' Statuses recording a user-chosen number switch the screen to manual numbering.
            If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirAvaliderAvecNumerotationChoisie _
                OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.DevisAvaliderAvecNumerotationChoisie _
                OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteAvaliderAvecNumerotationChoisie _
                OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePasAvaliderAvecNumerotationChoisie Then
                chkNumerotationFactureAuto.IsChecked = False
            End If

            txtNumFacture.Text = CurrentFacture2018.FactEntete.NumFacture

            ' A contract id of 0 leaves the contract box as it is.
            If CurrentFacture2018.FactEntete.IdMasterEvt > 0 Then txtNumContrat.Text = CurrentFacture2018.FactEntete.IdMasterEvt

            DTP_CreationFacture.SelectedDate = CurrentFacture2018.FactEntete.DateCreation
            DTP_EcheanceFacture.SelectedDate = CurrentFacture2018.FactEntete.DateEcheance
            ' A missing edition date leaves the picker as it is.
            If CurrentFacture2018.FactEntete.DateEdition.HasValue Then DTP_EditionFacture.SelectedDate = CurrentFacture2018.FactEntete.DateEdition

            txtIdPied.Text = CurrentFacture2018.FactPied.Id
            ' Stored totals are written with two decimals in either setting; the next
            ' recalculation from the grid overwrites the HT, VAT and TTC boxes.
            If m_AppContext.LimiteA2Decimal Then
                txtTotalHT.Text = CurrentFacture2018.FactPied.TotalHT.ToString("0.00")
                txtTotalTVA.Text = CurrentFacture2018.FactPied.TotalTVA.ToString("0.00")
                txtTotalTTC.Text = CurrentFacture2018.FactPied.TotalTTC.ToString("0.00")
                txtFraisExpedition.Text = CurrentFacture2018.FactPied.FraisExpedition.ToString("0.00")
                txtReductionSurTTC.Text = CurrentFacture2018.FactPied.ReductionSurTTC.ToString("0.00")
            Else
                txtTotalHT.Text = CurrentFacture2018.FactPied.TotalHT.ToString("0.00")
                txtTotalTVA.Text = CurrentFacture2018.FactPied.TotalTVA.ToString("0.00")
                txtTotalTTC.Text = CurrentFacture2018.FactPied.TotalTTC.ToString("0.00")
                txtFraisExpedition.Text = CurrentFacture2018.FactPied.FraisExpedition.ToString("0.00")
                txtReductionSurTTC.Text = CurrentFacture2018.FactPied.ReductionSurTTC.ToString("0.00")
            End If


            ' With linked deposit invoices they are ticked in the deposit list; otherwise a
            ' positive stored deposit amount is written directly into the deposit box.
            If CurrentFacture2018.FactPied.LstIdFactAcompte.Count > 0 Then
                CboFactureAcompteWpf.SelectFactureByListId(CurrentFacture2018.FactPied.LstIdFactAcompte)
            Else
                If CurrentFacture2018.FactPied.AcompteAhrresDejaVerser > 0 Then
                    If m_AppContext.LimiteA2Decimal Then
                        txtAhrresAcompte.Text = CurrentFacture2018.FactPied.AcompteAhrresDejaVerser.ToString("0.00")
                    Else
                        txtAhrresAcompte.Text = CurrentFacture2018.FactPied.AcompteAhrresDejaVerser.ToString("0.00")
                    End If
                End If
            End If

            If m_AppContext.LimiteA2Decimal Then
                txtNetAPayer.Text = CurrentFacture2018.FactPied.NetAPayer.ToString("0.00")
            Else
                txtNetAPayer.Text = CurrentFacture2018.FactPied.NetAPayer.ToString("0.00")
            End If

            ' Stored texts replace the defaults PerformLoad put in these boxes.
            txtTexteAvantLigne.Text = CurrentFacture2018.FactPied.TextAvantLigneFacture
            txtMentionLegales.Text = CurrentFacture2018.FactPied.MentionsLegales
            txtPiedFacture.Text = CurrentFacture2018.FactPied.TextPiedFacture

            txtDetailReduction.Text = CurrentFacture2018.FactPied.TextDetailsReduction

        End If
    End Sub

    ''' <summary>
    ''' Copies the controls into CurrentFacture2018 without saving: ids from the id boxes, client,
    ''' agency and their coordinates, dates, status and number, contract, totals parsed from the
    ''' boxes, deposit links, texts, then the grid rows as lines. It runs before every save and
    ''' print, and the print paths change status and number further after it.
    ''' </summary>
    Public Sub UpdateFacture()

        If CurrentFacture2018 Is Nothing Then CurrentFacture2018 = New Facture2018
        If CurrentFacture2018.FactEntete Is Nothing Then
            CurrentFacture2018.FactEntete = New FactEntete2018
            CurrentFacture2018.FactEntete.Id = 0
        End If
        ' The header's type always follows the screen's type, which ShowFacture aligned with the
        ' loaded header.
        CurrentFacture2018.FactEntete.TypeFacture = m_TypeFacture

        ' An empty id box keeps the header's current id.
        If txtIdEntete.Text <> "" Then CurrentFacture2018.FactEntete.Id = CInt(txtIdEntete.Text)

        ' Without a selected client the header keeps its previous client and coordinates.
        If Not CboClient1.SelectedClient Is Nothing Then
            CurrentFacture2018.Client = CboClient1.SelectedClient
            CurrentFacture2018.FactEntete.CoordonneeClientSurFacture = txtCoordonneesClient.Text
            CurrentFacture2018.FactEntete.IdClientFacturer = CboClient1.SelectedClient.idClient
            CurrentFacture2018.FactEntete.CoordonneeClientSurFacture = txtCoordonneesClient.Text
        End If

        If Not CboAgence1.SelectedAgence Is Nothing Then
            CurrentFacture2018.AgenceVendeur = CboAgence1.SelectedAgence
            CurrentFacture2018.FactEntete.CoordonneeAgenceSurFacture = txtCoordonneesAgence.Text
            CurrentFacture2018.FactEntete.IdAgenceVendeur = CboAgence1.SelectedAgence.IdAgence
            CurrentFacture2018.FactEntete.CoordonneeAgenceSurFacture = txtCoordonneesAgence.Text
        End If


        ' A cleared date picker keeps the header's previous date.
        If DTP_CreationFacture.SelectedDate.HasValue Then CurrentFacture2018.FactEntete.DateCreation = DTP_CreationFacture.SelectedDate.Value
        If DTP_EcheanceFacture.SelectedDate.HasValue Then CurrentFacture2018.FactEntete.DateEcheance = DTP_EcheanceFacture.SelectedDate.Value
        If DTP_EditionFacture.SelectedDate.HasValue Then CurrentFacture2018.FactEntete.DateEdition = DTP_EditionFacture.SelectedDate.Value


        ' Status and number change only while the document is still FacturePasAvalider; each type
        ' maps to one status for automatic numbering and one for a chosen number. An invoice with
        ' manual numbering becomes FacturePasAvaliderAvecNumerotationChoisie and keeps the typed
        ' number; any other status simply takes the number box as typed.
        If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePasAvalider Then
            If m_TypeFacture = FactureTypeEnum.Facture Then
                If chkNumerotationFactureAuto.IsChecked = True Then
                    CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureEstimeAvalider
                Else
                    CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePasAvaliderAvecNumerotationChoisie
                End If
            ElseIf m_TypeFacture = FactureTypeEnum.FactureAcompte Then
                If chkNumerotationFactureAuto.IsChecked = True Then
                    CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEstimeAvalider
                Else
                    CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteAvaliderAvecNumerotationChoisie
                End If
            ElseIf m_TypeFacture = FactureTypeEnum.Avoir Then
                If chkNumerotationFactureAuto.IsChecked = True Then
                    CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirEstimeAvalider
                Else
                    CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirAvaliderAvecNumerotationChoisie
                End If
            ElseIf m_TypeFacture = FactureTypeEnum.Devis Then
                ' A quote with automatic numbering goes straight to DevisEditerNonIntegre.
                If chkNumerotationFactureAuto.IsChecked = True Then
                    CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.DevisEditerNonIntegre
                Else
                    CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.DevisAvaliderAvecNumerotationChoisie
                End If
            End If

            ' Automatic numbering, or a blank manual number, draws a provisional number;
            ' GetNextNumeroDeFactureProd is called only on the print paths.
            If chkNumerotationFactureAuto.IsChecked = True OrElse txtNumFacture.Text = "" Then
                CurrentFacture2018.FactEntete.NumFacture = m_Fact2018Helper.GetNextNumeroDeFactureProvisoire
            Else
                CurrentFacture2018.FactEntete.NumFacture = txtNumFacture.Text
            End If
        Else
            CurrentFacture2018.FactEntete.NumFacture = txtNumFacture.Text
        End If



        ' An empty contract box keeps the previous contract id; otherwise the text is converted
        ' implicitly.
        If txtNumContrat.Text <> "" Then
            CurrentFacture2018.FactEntete.IdMasterEvt = txtNumContrat.Text
        End If

        If CurrentFacture2018.FactPied Is Nothing Then
            CurrentFacture2018.FactPied = New FactPied2018
            CurrentFacture2018.FactPied.Id = 0
        End If
        ' An empty foot id box keeps the foot's current id; the foot is then tied to the header
        ' id.
        If txtIdPied.Text <> "" Then CurrentFacture2018.FactPied.Id = CInt(txtIdPied.Text)
        CurrentFacture2018.FactPied.IdFactEntete = CurrentFacture2018.FactEntete.Id

        ' Totals are parsed from the boxes RecalculeMontantTotalFacture filled, not recomputed
        ' from the lines; an unparsable box gives 0.
        CurrentFacture2018.FactPied.TotalHT = GetTotalHT()
        CurrentFacture2018.FactPied.TotalTVA = GetTotalTVA()
        CurrentFacture2018.FactPied.TotalTTC = GetTotalTTC()

        ' Deposit links are rebuilt from the ticked deposit invoices on every call.
        CurrentFacture2018.FactPied.LstIdFactAcompte.Clear()
        Dim _lstEnt As FactEntete2018List = CboFactureAcompteWpf.GetSelectedFactureList
        If Not _lstEnt Is Nothing AndAlso _lstEnt.Count > 0 Then
            For Each _fact In _lstEnt
                CurrentFacture2018.FactPied.LstIdFactAcompte.Add(_fact.Id)
            Next
        End If
        CurrentFacture2018.FactPied.AcompteAhrresDejaVerser = GetAcompteDejaVerser()

        CurrentFacture2018.FactPied.FraisExpedition = GetFraisExpedition()
        CurrentFacture2018.FactPied.ReductionSurTTC = GetReductionSurTTC()
        CurrentFacture2018.FactPied.NetAPayer = GetNetAPayer()

        CurrentFacture2018.FactPied.TextAvantLigneFacture = txtTexteAvantLigne.Text
        CurrentFacture2018.FactPied.MentionsLegales = txtMentionLegales.Text
        CurrentFacture2018.FactPied.TextPiedFacture = txtPiedFacture.Text
        CurrentFacture2018.FactPied.TextDetailsReduction = txtDetailReduction.Text

        CurrentFacture2018.FactEntete.NetAPayer = CurrentFacture2018.FactPied.NetAPayer
        ' MontantFacture adds the TTC reduction back onto the net: a net of 25.40 with a 2.00
        ' reduction gives 27.40.
        CurrentFacture2018.FactEntete.MontantFacture = CurrentFacture2018.FactPied.NetAPayer + CurrentFacture2018.FactPied.ReductionSurTTC
        ' Payments already stored are subtracted only for a saved header; for a new document the
        ' outstanding amount equals the net.
        CurrentFacture2018.FactEntete.RestantARegler = CurrentFacture2018.FactEntete.NetAPayer - GetReglementDejaVerser()

        If CurrentFacture2018.FactLignes Is Nothing Then CurrentFacture2018.FactLignes = New FactLigne2018List

        ' Rows are re-copied first so the lines handed to saving are exactly the rows on screen.
        RefreshAndGetAllRowItem()
        'tableau des lignes et sauvegarde
        CurrentFacture2018.FactLignes.Clear()
        ' The existing lines list object is emptied and refilled rather than replaced.
        If Not m_lstLigneFactureCollection Is Nothing Then
            For Each Ligne In m_lstLigneFactureCollection
                CurrentFacture2018.FactLignes.Add(Ligne)
            Next
        End If


    End Sub

    ''' <summary>
    ''' Donne le montant total des règlements liés à cette facture
    ''' </summary>
    ''' <returns></returns>
    Private Function GetReglementDejaVerser() As Decimal
        ' Sums the amounts of payments stored against the saved header; 0 for a header without a
        ' positive id or when the service returns none.
        Dim _return As Decimal = 0D

        If CurrentFacture2018.FactEntete.Id > 0 Then
            Dim _filtre = New ReglementFiltre
            _filtre.IdFactEntete = CurrentFacture2018.FactEntete.Id

            Dim _lst As ReglementList = m_svcFact2018.GetReglementListByFiltre(_filtre)
            If Not _lst Is Nothing AndAlso _lst.Count > 0 Then
                For Each _regl In _lst
                    _return = _return + _regl.Montant
                Next
            End If
        End If

        Return _return
    End Function

    ''' <summary>
    ''' Dots become commas and the box is rewritten with that text; the value is accepted only when
    ''' IsNumeric and CheckRegexDecimal both pass, otherwise 0. '1234.50' becomes '1234,50' and is
    ''' read, while '-12,00' or '1 234,50' give 0.
    ''' </summary>
    Public Function GetTotalHT() As Decimal

        ' The comma is read as the decimal separator whatever the culture.
        If txtTotalHT.Text <> "" Then
            txtTotalHT.Text = txtTotalHT.Text.Replace(".", ",")
            If IsNumeric(txtTotalHT.Text) = True Then
                If CheckRegexDecimal(txtTotalHT.Text) = True Then
                    Return CustomFonctionHelper.GetDecimalValue_FromString(txtTotalHT.Text)
                End If
            End If
        End If

        Return 0D
    End Function

    ''' <summary>
    ''' Same parsing and box rewriting as GetTotalHT, for the VAT box.
    ''' </summary>
    Public Function GetTotalTVA() As Decimal
        If txtTotalTVA.Text <> "" Then
            txtTotalTVA.Text = txtTotalTVA.Text.Replace(".", ",")
            If IsNumeric(txtTotalTVA.Text) = True Then
                If CheckRegexDecimal(txtTotalTVA.Text) = True Then
                    Return CustomFonctionHelper.GetDecimalValue_FromString(txtTotalTVA.Text)
                End If
            End If
        End If

        Return 0D
    End Function

    ''' <summary>
    ''' Same parsing for the TTC box; CheckMontantAcompte compares the deposit against this value.
    ''' </summary>
    Public Function GetTotalTTC() As Decimal
        If txtTotalTTC.Text <> "" Then
            txtTotalTTC.Text = txtTotalTTC.Text.Replace(".", ",")
            If IsNumeric(txtTotalTTC.Text) = True Then
                If CheckRegexDecimal(txtTotalTTC.Text) = True Then
                    Return CustomFonctionHelper.GetDecimalValue_FromString(txtTotalTTC.Text)
                End If
            End If
        End If

        Return 0D
    End Function

    ''' <summary>
    ''' Same parsing; when a dot was present, rewriting the deposit box changes its text and raises
    ''' its TextChanged handler, which runs a recalculation.
    ''' </summary>
    Public Function GetAcompteDejaVerser() As Decimal
        If txtAhrresAcompte.Text <> "" Then
            txtAhrresAcompte.Text = txtAhrresAcompte.Text.Replace(".", ",")
            If IsNumeric(txtAhrresAcompte.Text) = True Then
                If CheckRegexDecimal(txtAhrresAcompte.Text) = True Then
                    Return CustomFonctionHelper.GetDecimalValue_FromString(txtAhrresAcompte.Text)
                End If
            End If
        End If

        Return 0D
    End Function

    ''' <summary>
    ''' Same parsing; rewriting the shipping box with a changed text also raises its TextChanged
    ''' handler.
    ''' </summary>
    Public Function GetFraisExpedition() As Decimal
        If txtFraisExpedition.Text <> "" Then
            txtFraisExpedition.Text = txtFraisExpedition.Text.Replace(".", ",")
            If IsNumeric(txtFraisExpedition.Text) = True Then
                If CheckRegexDecimal(txtFraisExpedition.Text) = True Then
                    Return CustomFonctionHelper.GetDecimalValue_FromString(txtFraisExpedition.Text)
                End If
            End If
        End If

        Return 0D
    End Function

    ''' <summary>
    ''' Same parsing; RecalculeMontantTotalFacture reads the reduction through this method inside a
    ''' Try.
    ''' </summary>
    Public Function GetReductionSurTTC() As Decimal
        If txtReductionSurTTC.Text <> "" Then
            txtReductionSurTTC.Text = txtReductionSurTTC.Text.Replace(".", ",")
            If IsNumeric(txtReductionSurTTC.Text) = True Then
                If CheckRegexDecimal(txtReductionSurTTC.Text) = True Then
                    Return CustomFonctionHelper.GetDecimalValue_FromString(txtReductionSurTTC.Text)
                End If
            End If
        End If

        Return 0D
    End Function

    ''' <summary>
    ''' Same parsing for the net box RecalculeMontantTotalFacture fills; UpdateFacture stores the
    ''' value as net to pay on foot and header.
    ''' </summary>
    Public Function GetNetAPayer() As Decimal
        If txtNetAPayer.Text <> "" Then
            txtNetAPayer.Text = txtNetAPayer.Text.Replace(".", ",")
            If IsNumeric(txtNetAPayer.Text) = True Then
                If CheckRegexDecimal(txtNetAPayer.Text) = True Then
                    Return CustomFonctionHelper.GetDecimalValue_FromString(txtNetAPayer.Text)
                End If
            End If
        End If

        Return 0D
    End Function

    ''' <summary>
    ''' Accepts digits with an optional comma followed by at least one digit: '12', '12,5' and
    ''' '0,05' pass; '12,', ',5', '12.5', '-3' and '1 000' fail. A new Regex is built on each call.
    ''' </summary>
    Private Function CheckRegexDecimal(_str As String) As Boolean
        Dim _regex As Regex = New Regex("^[0-9]\d*(\,\d+)?$")
        Return _regex.IsMatch(_str)
    End Function

    ''' <summary>
    ''' The invoice helper builds the coordinates text from the address and the label.
    ''' </summary>
    Private Function GetCoordonneeAdresse(_Adresse As Adresse, _libelle As String) As String

        Return m_Fact2018Helper.GetCoordonneeAdresse(_Adresse, _libelle)

    End Function

    ''' <summary>
    ''' Opens the line editor with the lookup lists; on OK the new line is added, the collection
    ''' re-sorted by OrdreLigneSurFacture into a new instance, the grid rebound to it and the totals
    ''' recomputed. Rebinding is required because the sorted collection is an object the grid does
    ''' not know. Cancel leaves the lines untouched.
    ''' </summary>
    Private Sub BtnAddLigne_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles BtnAddLigne.Click

        Dim ctrl As CtrlFactLigne2018 = New CtrlFactLigne2018
        ctrl.AppContext = m_AppContext
        ctrl.LstFamilleComptable = m_LstFamilleComptable
        ctrl.LstCompteComptable = m_LstCompteComptable
        ctrl.LstItem = m_LstItem
        ctrl.LstTarifBaseItem = m_LstTarifBaseItem

        ctrl.PerformLoad()

        Dim Frmcont As New FrmContainer(ctrl)
        ' Only the OK result of the hosting form takes the line; the editor fills it through
        ' updateFactLigne2018 just after.
        If Frmcont.ShowDialog = Windows.Forms.DialogResult.OK Then

            ctrl.updateFactLigne2018()

            Dim _ligne = ctrl.CurrentFactLigne2018

            m_lstLigneFactureCollection.Add(_ligne)
            m_lstLigneFactureCollection = New ObservableCollection(Of FactLigne2018)(From obj As FactLigne2018 In m_lstLigneFactureCollection Order By obj.OrdreLigneSurFacture)

            dataGridFactLigne.ItemsSource = m_lstLigneFactureCollection

            RecalculeMontantTotalFacture()
        End If
    End Sub

    ''' <summary>
    ''' Edits the selected line in place in a dialog; the grid shows this same object, so
    ''' Items.Refresh is enough to redraw it. No re-sort is done here, so a changed order value
    ''' shows on the next sort, as when a line is added or the document reloaded.
    ''' </summary>
    Private Sub ContextMenu_Edit(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim _Ligne As FactLigne2018 = TryCast(dataGridFactLigne.SelectedItem, FactLigne2018)

        If Not _Ligne Is Nothing Then
            Dim Ctrl As CtrlFactLigne2018 = New CtrlFactLigne2018
            Ctrl.AppContext = m_AppContext
            Ctrl.LstFamilleComptable = m_LstFamilleComptable
            Ctrl.LstCompteComptable = m_LstCompteComptable
            Ctrl.AppContext = m_AppContext
            Ctrl.CurrentFactLigne2018 = _Ligne
            Ctrl.PerformLoad()
            Ctrl.ShowFactLigne2018()

            Dim Frmcont As New FrmContainer(Ctrl)
            If Frmcont.ShowDialog = Windows.Forms.DialogResult.OK Then
                Ctrl.updateFactLigne2018()
                dataGridFactLigne.Items.Refresh()
                RecalculeMontantTotalFacture()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks with the line label, removes the selected object from the bound collection by
    ''' reference, then re-syncs and recomputes.
    ''' </summary>
    Private Sub ContextMenu_Delete(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim _Ligne As FactLigne2018 = TryCast(dataGridFactLigne.SelectedItem, FactLigne2018)

        If Not _Ligne Is Nothing Then
            If MessageBox.Show("Etes vous certain de vouloir supprimer la ligne de facture : " & _Ligne.LibelleLigne, "Suppression ligne", MessageBoxButton.OKCancel) = MessageBoxResult.OK Then
                m_lstLigneFactureCollection.Remove(_Ligne)

                RefreshAndGetAllRowItem()
                RecalculeMontantTotalFacture()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes totals from the grid rows and from the shipping, reduction and deposit boxes, and
    ''' writes them back with two decimals in the current culture. Per line, net = unit price ×
    ''' quantity, less the discount percentage only when strictly between 0 and 100; VAT = net ×
    ''' rate / 100; TTC = net + VAT. Deposit and arrhes lines add to the deposit total, other lines
    ''' to the HT, VAT and TTC totals.
    ''' </summary>
    Private Sub RecalculeMontantTotalFacture()
        Dim TotalHTGlb As Decimal = 0
        Dim TotalTVAGlb As Decimal = 0
        Dim TotalTTCGlb As Decimal = 0


        Dim TotalFraisGlb As Decimal = 0

        Dim TotalAcompteGlb As Decimal = 0

        Dim TotalReductionSurTTCGlb As Decimal = 0

        Dim NetAPayerGlb As Decimal = 0

        ' Shipping fees are read with either separator whatever the culture. Text that does not
        ' convert counts as zero and the box is reset to 0.00.
        If txtFraisExpedition.Text <> "" Then
            Try
                TotalFraisGlb = CustomFonctionHelper.GetDecimalValue_FromString(txtFraisExpedition.Text)
            Catch ex As Exception
                TotalFraisGlb = 0
                If m_AppContext.LimiteA2Decimal Then
                    txtFraisExpedition.Text = Format(0, "0.00")
                Else
                    txtFraisExpedition.Text = Format(0, "0.00")
                End If
            End Try
        End If

        If txtReductionSurTTC.Text <> "" Then
            Try
                ' Unlike shipping, the reduction goes through GetReductionSurTTC, which also
                ' rewrites the box with commas.
                TotalReductionSurTTCGlb = GetReductionSurTTC()
            Catch ex As Exception
                TotalReductionSurTTCGlb = 0
                If m_AppContext.LimiteA2Decimal Then
                    txtReductionSurTTC.Text = Format(0, "0.00")
                Else
                    txtReductionSurTTC.Text = Format(0, "0.00")
                End If
            End Try
        End If

        Dim _Ligne As FactLigne2018
        Dim PUHTLigne As Decimal
        Dim TotalTvaLigne As Decimal
        Dim TotalTTCLigne As Decimal

        If Not dataGridFactLigne.Items Is Nothing AndAlso dataGridFactLigne.Items.Count > 0 Then

            PUHTLigne = 0
            TotalTvaLigne = 0
            TotalTTCLigne = 0

            For Each ligne In dataGridFactLigne.Items
                _Ligne = TryCast(ligne, FactLigne2018)
                If Not _Ligne Is Nothing Then
                    ' Three units at 10.00 with a 10 % discount give 27.00 net; at 20 % VAT that
                    ' is 5.40 of tax and 32.40 TTC. A discount of 100 or more is ignored and the
                    ' line stays at 30.00.
                    PUHTLigne = _Ligne.MontantUnitaire * _Ligne.Quantite
                    If _Ligne.PourcentageReduction > 0 And _Ligne.PourcentageReduction < 100 Then
                        PUHTLigne = PUHTLigne * (1 - _Ligne.PourcentageReduction / 100)
                    End If
                    TotalTvaLigne = (PUHTLigne * _Ligne.TauxTva) / 100
                    TotalTTCLigne = PUHTLigne + TotalTvaLigne

                    ' TypeLigne must be positive to count as deposit or arrhes; every other type,
                    ' zero included, is billed as an article.
                    If _Ligne.TypeLigne > 0 AndAlso (_Ligne.TypeLigne = TypeLigneFactureEnum.Acompte OrElse _Ligne.TypeLigne = TypeLigneFactureEnum.Arrhes) Then
                        'Arrhes / acompte
                        TotalAcompteGlb = TotalAcompteGlb + TotalTTCLigne
                    Else
                        'Facturation article
                        TotalHTGlb = TotalHTGlb + PUHTLigne
                        TotalTVAGlb = TotalTVAGlb + TotalTvaLigne
                        TotalTTCGlb = TotalTTCGlb + TotalTTCLigne
                    End If
                End If
            Next

            If m_AppContext.LimiteA2Decimal Then
                txtTotalHT.Text = Format(TotalHTGlb, "0.00")
                txtTotalTVA.Text = Format(TotalTVAGlb, "0.00")
                txtTotalTTC.Text = Format(TotalTTCGlb, "0.00")
            Else
                txtTotalHT.Text = Format(TotalHTGlb, "0.00")
                txtTotalTVA.Text = Format(TotalTVAGlb, "0.00")
                txtTotalTTC.Text = Format(TotalTTCGlb, "0.00")
            End If
        End If

        ' A non-empty deposit box overrides the deposit lines' total; once the first recalculation
        ' has written the box it always holds text, so deposit lines count only while it is empty.
        If txtAhrresAcompte.Text <> "" Then
            TotalAcompteGlb = GetAcompteDejaVerser()
        End If

        ' A negative deposit is added and a positive one subtracted, so either sign lowers the
        ' net: TTC 32.40, shipping 5.00, deposit 10.00 and reduction 2.00 give 25.40.
        If TotalAcompteGlb < 0 Then
            NetAPayerGlb = TotalTTCGlb + TotalFraisGlb + TotalAcompteGlb - TotalReductionSurTTCGlb
        Else
            NetAPayerGlb = TotalTTCGlb + TotalFraisGlb - TotalAcompteGlb - TotalReductionSurTTCGlb
        End If

        ' Writing a box with a different text raises its TextChanged handler, and the deposit,
        ' shipping and reduction handlers call this method again.
        If m_AppContext.LimiteA2Decimal Then
            txtAhrresAcompte.Text = Format(TotalAcompteGlb, "0.00")
            txtFraisExpedition.Text = Format(TotalFraisGlb, "0.00")
            txtReductionSurTTC.Text = Format(TotalReductionSurTTCGlb, "0.00")
            txtNetAPayer.Text = Format(NetAPayerGlb, "0.00")
        Else
            txtAhrresAcompte.Text = Format(TotalAcompteGlb, "0.00")
            txtFraisExpedition.Text = Format(TotalFraisGlb, "0.00")
            txtReductionSurTTC.Text = Format(TotalReductionSurTTCGlb, "0.00")
            txtNetAPayer.Text = Format(NetAPayerGlb, "0.00")
        End If

    End Sub

    ''' <summary>
    ''' Creating a client needs the CanCreateClient right and, without pro authorisation, fewer
    ''' stored clients than the free ceiling. On OK the client is inserted, the client combo emptied
    ''' and reloaded, and the new client selected by its inserted id.
    ''' </summary>
    Private Sub btnNewClient_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnNewClient.Click
        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateClient, m_AppContext) = True Then
            If VerifiyRestrictionClientAutorisationPro() = True Then
                Dim ctrl As CtrlClient = New CtrlClient
                ctrl.PerformLoad()

                Dim Frmcont As New FrmContainer(ctrl)
                If Frmcont.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ctrl.updateClient()
                    Dim _client As Client = ctrl.CurrentClient
                    m_svcClient = ServiceFactory.CreateServiceClient
                    ' The new client's Id is the one the insert gave the new row.
                    _client.idClient = m_svcClient.InsertClient(_client)

                    'Ajouter le client dans les Combo Box clients de l'interface graphique
                    CboClient1.Clear()
                    CboClient1.ShowClients()
                    CboClient1.SelectClientById(_client.idClient)

                End If
            Else
                MessageBox.Show("Nombre maximum de client autorisé par la version gratuite atteint.")
            End If
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateClient))
        End If
    End Sub

    ''' <summary>
    ''' Pro authorisation always allows. Otherwise the whole client list is fetched and counted: 14
    ''' stored clients allow one more and 15 refuse. A Nothing list allows.
    ''' </summary>
    Private Function VerifiyRestrictionClientAutorisationPro() As Boolean
        If m_AutorisePro = False Then
            Dim _lstClient = m_svcClient.GetClientList

            If Not _lstClient Is Nothing Then
                If _lstClient.Count >= m_nbClientrMaxVersionFree Then
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Validates, copies the controls into CurrentFacture2018, then stores according to status.
    ''' Issued or posted documents only get the partial update of permitted fields that differ from
    ''' storage; other documents go through SaveFacture, whose returned id drives the reload. Value
    ''' starts as the current id, so a saved document is reloaded after a partial update as well.
    ''' Nothing happens when validation fails, and callers ignore the return value.
    ''' </summary>
    Private Function SaveFromFacture() As Integer
        If checkValues() = True Then
            Dim Value As Integer = CurrentFacture2018.FactEntete.Id
            UpdateFacture()

            ' Deposit invoices that are edited but not posted, or already deducted, get the
            ' partial update; every other deposit-invoice status is saved whole.
            If m_TypeFacture = FactureTypeEnum.FactureAcompte Then
                If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEditerNonIntegrer Then
                    UpdateModificationAutoriseInFactureIntegree(CurrentFacture2018)
                ElseIf CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePayeAcompteDeduite Then
                    UpdateModificationAutoriseInFactureIntegree(CurrentFacture2018)
                Else
                    Value = m_Fact2018Helper.SaveFacture(CurrentFacture2018)
                End If
            Else
                ' Invoices edited, paid or posted, and credit notes refunded, edited or posted,
                ' get the partial update instead of a full save.
                If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureEditerNonIntegrer OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePaye Then
                    UpdateModificationAutoriseInFactureIntegree(CurrentFacture2018)
                ElseIf CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureIntegre Then
                    UpdateModificationAutoriseInFactureIntegree(CurrentFacture2018)
                ElseIf CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirRembourse OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirEditerNonIntegre OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirIntegre Then
                    UpdateModificationAutoriseInFactureIntegree(CurrentFacture2018)
                Else
                    Value = m_Fact2018Helper.SaveFacture(CurrentFacture2018)
                End If
            End If

            ' A positive id reloads the document from storage so the screen shows what was
            ' actually stored.
            RaffraichiInfoSuiteEnregistrment(Value)
        End If
    End Function

    Private Sub btnSave_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnSave.Click
        SaveFromFacture()
    End Sub

    ''' <summary>
    ''' Reloads the whole document by header id, replaces CurrentFacture2018, rebinds the sorted
    ''' lines and redraws every control through ShowFacture. An id of 0 or less does nothing.
    ''' </summary>
    Private Sub RaffraichiInfoSuiteEnregistrment(numEntete As Integer)
        If numEntete > 0 Then
            Dim _fact = m_Fact2018Helper.GetFactureCompleteByIdEntete(numEntete)
            CurrentFacture2018 = _fact

            If CurrentFacture2018 Is Nothing Then CurrentFacture2018 = New Facture2018

            If Not CurrentFacture2018.FactLignes Is Nothing Then
                m_lstLigneFactureCollection = New ObservableCollection(Of FactLigne2018)(CurrentFacture2018.FactLignes)
                m_lstLigneFactureCollection = New ObservableCollection(Of FactLigne2018)(From obj As FactLigne2018 In m_lstLigneFactureCollection Order By obj.OrdreLigneSurFacture)
                dataGridFactLigne.ItemsSource = m_lstLigneFactureCollection
            End If

            ShowFacture()

        End If
    End Sub

    ''' <summary>
    ''' For documents that are issued, paid, posted or deducted, saving is offered only when
    ''' DetecteModification finds a difference; for documents still being drafted it is always
    ''' offered. The host form is closed in every case, whatever the answer.
    ''' </summary>
    Private Sub btnQuit_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnQuit.Click
        If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureEditerNonIntegrer _
            OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureIntegre _
            OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePaye _
            OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEditerNonIntegrer _
        Then
            If DetecteModification(CurrentFacture2018) = True Then
                If MessageBox.Show("Enregistrer les modifications avant de quitter ?", "Enregistrer ?", System.Windows.MessageBoxButton.YesNo) = Windows.MessageBoxResult.Yes Then
                    SaveFromFacture()
                End If
            End If
        ElseIf CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirRembourse _
                OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirEditerNonIntegre _
                OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirIntegre Then
            If DetecteModification(CurrentFacture2018) = True Then
                If MessageBox.Show("Enregistrer les modifications avant de quitter ?", "Enregistrer ?", System.Windows.MessageBoxButton.YesNo) = Windows.MessageBoxResult.Yes Then
                    SaveFromFacture()
                End If
            End If
        ElseIf CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteIntegre _
                OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEditerSaufIntegration _
                OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePayeAcompteDeduite Then
            If DetecteModification(CurrentFacture2018) = True Then
                If MessageBox.Show("Enregistrer les modifications avant de quitter ?", "Enregistrer ?", System.Windows.MessageBoxButton.YesNo) = Windows.MessageBoxResult.Yes Then
                    SaveFromFacture()
                End If
            End If
        Else
            If MessageBox.Show("Enregistrer les modifications avant de quitter ?", "Enregistrer ?", System.Windows.MessageBoxButton.YesNo) = Windows.MessageBoxResult.Yes Then
                SaveFromFacture()
            End If
        End If

        FermeFrmContainer(sender)
    End Sub

    ''' <summary>
    ''' Closes the Windows Forms window hosting this WPF control: the HwndSource behind the clicked
    ''' element gives a window handle, FromChildHandle maps it to the hosting Forms control and
    ''' FindForm reaches its form. This works only while the control sits in a Forms host such as
    ''' FrmContainer.
    ''' </summary>
    Private Sub FermeFrmContainer(sender As Object)
        Dim source As System.Windows.Interop.HwndSource = CType(PresentationSource.FromVisual(sender), System.Windows.Interop.HwndSource)
        Dim ctrlHote As System.Windows.Forms.Control = System.Windows.Forms.Control.FromChildHandle(source.Handle)

        ctrlHote.FindForm.Close()
    End Sub

    ''' <summary>
    ''' Closes the host form even when validation made SaveFromFacture skip the save.
    ''' </summary>
    Private Sub btnSaveQuit_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnSaveQuit.Click
        SaveFromFacture()
        FermeFrmContainer(sender)
    End Sub

    ''' <summary>
    ''' Dispatch uses TypeFacture, which ShowFacture sets from the loaded header's type.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnPrint.Click

        If TypeFacture = FactureTypeEnum.Facture Then
            PrintFacture()

        ElseIf TypeFacture = FactureTypeEnum.FactureAcompte Then
            PrintFactureAcompte()

        ElseIf TypeFacture = FactureTypeEnum.Avoir Then
            PrintAvoir()

        ElseIf TypeFacture = FactureTypeEnum.Devis Then
            PrintDevis()
        End If

    End Sub

    ''' <summary>
    ''' Definitive credit-note print. After validation and UpdateFacture it may ask to post to
    ''' accounts; declining stops before any save. An estimated credit note with automatic numbering
    ''' gets its definitive number. Issued credit notes only get a partial update of detected
    ''' changes; others are dated today, set to AvoirEditerNonIntegre when posting or
    ''' AvoirEditerSaufIntegration when estimated, and saved. The stored copy is reloaded, posted if
    ''' asked, printed as AVOIR and shown again.
    ''' </summary>
    Private Sub PrintAvoir()
        If checkValues() Then
            ' The progress window is modeless and advanced in steps out of 10; it is hidden at the
            ' end rather than closed.
            Dim _diagWait = New CtrlProgressBarSimple
            _diagWait.ProgressBar1.Value = 0
            _diagWait.ProgressBar1.Maximum = 10
            _diagWait.TitreProgressBar = "Recherche des informations, merci de patienter..."
            _diagWait.Label1.Text = ""
            _diagWait.Label1.Visible = False
            _diagWait.AfficheUniquementBoutonFermer = True
            Dim _frm = New FrmContainer(_diagWait)
            _frm.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
            _frm.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            _frm.Show()

            DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

            Dim isSansTva As Boolean = False
            Dim LigneRemarque As System.Text.StringBuilder = New Text.StringBuilder
            Dim integrerEnCompta As Boolean = False
            Dim msgIntegration As String = ""

            UpdateFacture()
            DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 5

            If chkIntegreEnCompta.IsChecked = True Then
                If CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.AvoirEditerNonIntegre AndAlso CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.AvoirRembourse AndAlso CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.AvoirIntegre Then
                    msgIntegration = "Attention, l'avoir va être intégéré en comptabilité et vous ne pourrez plus le supprimer, voulez-vous continuer ? "
                    msgIntegration = msgIntegration & Environment.NewLine & Environment.NewLine
                    msgIntegration = msgIntegration & "Pour faire une simple edition, décocher la case 'intégrer en comptabilité'"

                    If MessageBox.Show(msgIntegration, "Impression avoir ", System.Windows.MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.Yes) = Windows.MessageBoxResult.Yes Then
                        integrerEnCompta = True
                    Else
                        ' Declining closes the progress window and returns; UpdateFacture's
                        ' changes stay in memory and nothing is stored.
                        _frm.Close()
                        Exit Sub
                    End If
                End If
            End If

            If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirEstimeAvalider Then
                ' A definitive number needs both the application's automatic numbering setting and
                ' this screen's checkbox.
                Dim isRefFacture As Boolean = m_AppContext.CompteurFacture.UseNumerotationFactureAuto AndAlso chkNumerotationFactureAuto.IsChecked = True
                If isRefFacture = True Then
                    CurrentFacture2018.FactEntete.NumFacture = m_Fact2018Helper.GetNextNumeroDeFactureProd()
                End If
            End If

            Dim IdFac As Integer = 0

            ' An issued credit note keeps its id, and only a detected change triggers the partial
            ' update.
            If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirEditerNonIntegre OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirRembourse OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirIntegre Then
                If DetecteModification(CurrentFacture2018) = True Then
                    UpdateModificationAutoriseInFactureIntegree(CurrentFacture2018)
                End If

                IdFac = CurrentFacture2018.FactEntete.Id
            Else
                ' The edition date records the moment of this definitive print.
                CurrentFacture2018.FactEntete.DateEdition = Date.Now
                If integrerEnCompta = True Then
                    CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirEditerNonIntegre
                Else
                    If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirEstimeAvalider Then
                        CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirEditerSaufIntegration
                    End If
                End If
                IdFac = m_Fact2018Helper.SaveFacture(CurrentFacture2018)
            End If

            DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7

            ' A save returning 0 or less reports an error instead of printing.
            If Not IdFac <= 0 Then
                'recherche des infos de facture
                Dim CurrentFacture = m_Fact2018Helper.GetFactureCompleteByIdEntete(IdFac)

                If Not CurrentFacture Is Nothing Then


                    ' Posting works on the copy just reloaded from storage, not on the screen's
                    ' copy.
                    If integrerEnCompta = True Then
                        Dim retour = m_Fact2018Helper.IntegreAvoirEnCompta(CurrentFacture)
                    End If

                    ' The selected model id is cast to Short; CheckModeleEdition has required it
                    ' to be positive.
                    Dim rdata As RapportData = m_Fact2018Helper.PreparePrintableFacture(CurrentFacture, LigneRemarque, isSansTva, CShort(CboRapportTypeWpf1.SelectedRapportType.id))
                    'affectation spécifique
                    rdata.Titre = "AVOIR"
                    rdata.LibelleDateFacture = "Date de facture"

                    DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8

                    AfficheRapport(rdata)
                End If

                DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10

                ' Redraws the screen from storage so a newly drawn number and status become
                ' visible.
                RaffraichiInfoSuiteEnregistrment(IdFac)
            Else
                MessageBox.Show("Erreur : le logiciel ne parvient pas à retouver la facture à imprimer, code erreur : null FactEntete")
            End If

            _frm.Hide()

        End If
    End Sub

    ''' <summary>
    ''' Definitive invoice print, built like the credit-note print. When posting, the status is left
    ''' as is before saving; after the save the invoice is marked FactureIntegre and posted, any
    ''' deposit is deducted or first created, and every accounting entry of the header gets the
    ''' invoice number as piece reference. Without posting, linked deposit invoices still receive
    ''' their number and status. The title depends on the reloaded header's type.
    ''' </summary>
    Private Sub PrintFacture()

        If checkValues() Then
            Dim _diagWait = New CtrlProgressBarSimple
            _diagWait.ProgressBar1.Value = 0
            _diagWait.ProgressBar1.Maximum = 10
            _diagWait.TitreProgressBar = "Recherche des informations, merci de patienter..."
            _diagWait.Label1.Text = ""
            _diagWait.Label1.Visible = False
            _diagWait.AfficheUniquementBoutonFermer = True
            Dim _frm = New FrmContainer(_diagWait)
            _frm.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
            _frm.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            _frm.Show()

            DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

            Dim isSansTva As Boolean = False
            Dim LigneRemarque As System.Text.StringBuilder = New Text.StringBuilder
            Dim integrerEnCompta As Boolean = False
            Dim msgIntegration As String = ""

            UpdateFacture()
            DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 5

            If chkIntegreEnCompta.IsChecked = True Then
                ' Invoices already posted or edited but not posted are not asked again.
                If CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.FactureIntegre AndAlso CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.FactureEditerNonIntegrer Then
                    msgIntegration = "Attention, la facture va être intégérée en comptabilité et vous ne pourrez plus la modifier, voulez-vous continuer ? "
                    msgIntegration = msgIntegration & Environment.NewLine & Environment.NewLine
                    msgIntegration = msgIntegration & "Pour faire une simple edition, décocher la case 'intégrer en comptabilité'"

                    If MessageBox.Show(msgIntegration, "Impression facture définitive", System.Windows.MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.Yes) = Windows.MessageBoxResult.Yes Then
                        integrerEnCompta = True
                    Else
                        _frm.Close()
                        Exit Sub
                    End If
                End If
            End If

            If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureEstimeAvalider Then
                Dim isRefFacture As Boolean = m_AppContext.CompteurFacture.UseNumerotationFactureAuto AndAlso chkNumerotationFactureAuto.IsChecked = True
                If isRefFacture = True Then
                    CurrentFacture2018.FactEntete.NumFacture = m_Fact2018Helper.GetNextNumeroDeFactureProd()
                End If
            End If

            Dim IdFac As Integer = 0

            If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureEditerNonIntegrer OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureIntegre OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePaye Then
                If DetecteModification(CurrentFacture2018) = True Then
                    UpdateModificationAutoriseInFactureIntegree(CurrentFacture2018)
                End If

                IdFac = CurrentFacture2018.FactEntete.Id
            Else
                CurrentFacture2018.FactEntete.DateEdition = Date.Now
                If integrerEnCompta = True Then
                Else
                    ' Without posting, an invoice in either pre-validation status becomes
                    ' FactureEditerSaufIntegration.
                    If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureEstimeAvalider OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePasAvaliderAvecNumerotationChoisie Then
                        CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureEditerSaufIntegration
                    End If
                End If
                IdFac = m_Fact2018Helper.SaveFacture(CurrentFacture2018)
            End If

            DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6

            If Not IdFac <= 0 Then
                'recherche des infos de facture
                Dim CurrentFacture = m_Fact2018Helper.GetFactureCompleteByIdEntete(IdFac)

                If Not CurrentFacture Is Nothing Then

                    If integrerEnCompta = True Then
                        ' A positive deposit amount means deposits to deduct: linked deposit
                        ' invoices are deducted directly, and with none linked a deposit invoice
                        ' is created first and then deducted. With no deposit the invoice is
                        ' marked posted unless already paid or posted, and its sale entries are
                        ' generated.
                        If CurrentFacture.FactPied.AcompteAhrresDejaVerser > 0 Then
                            If CurrentFacture.FactPied.LstIdFactAcompte.Count > 0 Then
                                GereIntegrationAcompteAvecFactureExistente(CurrentFacture, True)
                            Else
                                GereIntegrationAcompteSansFactureExistente(CurrentFacture, True)
                            End If
                        Else
                            If CurrentFacture.FactEntete.Statut <> StatutFacture2018Enum.FacturePaye AndAlso Not CurrentFacture.FactEntete.Statut = StatutFacture2018Enum.FactureIntegre Then
                                CurrentFacture.FactEntete.Statut = StatutFacture2018Enum.FactureIntegre
                                m_svcFact2018.UpdateFactEntete(CurrentFacture.FactEntete)
                            End If

                            Dim idfacture As Integer = m_Fact2018Helper.IntegreFactureVenteEnCompta(CurrentFacture)
                        End If

                        ' Entries for this header are read again and stamped with the invoice
                        ' number, which may have just become definitive.
                        Dim _filtreComptaTmp = New EcritureComptableFiltre
                        _filtreComptaTmp.IdFactEntete = IdFac
                        Dim lstEcritureTmp = m_svcFact2018.GetEcritureComptableListByFiltre(_filtreComptaTmp)
                        If Not lstEcritureTmp Is Nothing AndAlso lstEcritureTmp.Count > 0 Then
                            For Each ecriture In lstEcritureTmp
                                ecriture.ReferencePiece = CurrentFacture.FactEntete.NumFacture
                                m_svcFact2018.UpdateEcritureComptable(ecriture)
                            Next
                        End If
                    Else
                        ' Without posting, linked deposit invoices only get a number and status;
                        ' no entries are generated.
                        If CurrentFacture.FactPied.AcompteAhrresDejaVerser > 0 Then
                            If CurrentFacture.FactPied.LstIdFactAcompte.Count > 0 Then
                                GereIntegrationAcompteAvecFactureExistente(CurrentFacture, False)
                            Else
                                GereIntegrationAcompteSansFactureExistente(CurrentFacture, False)
                            End If
                        End If
                    End If

                    DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8

                    Dim rdata As RapportData = m_Fact2018Helper.PreparePrintableFacture(CurrentFacture, LigneRemarque, isSansTva, CShort(CboRapportTypeWpf1.SelectedRapportType.id))

                    DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 9

                    'affectation spécifique
                    If CurrentFacture.FactEntete.TypeFacture = FactureTypeEnum.FactureAcompte Then
                        rdata.Titre = "FACTURE D'ACOMPTE"
                    Else
                        rdata.Titre = "FACTURE"
                    End If
                    rdata.LibelleDateFacture = "Date de facture"

                    AfficheRapport(rdata)
                    DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
                End If

                _frm.Hide()
                RaffraichiInfoSuiteEnregistrment(IdFac)
            Else
                MessageBox.Show("Erreur : le logiciel ne parvient pas à retouver la facture à imprimer, code erreur : null FactEntete")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Création et intégration d'une facture d'acompte car une facture ne s'est pas créé durant le règlement de cette facture demandant un règlement par acompte
    ''' </summary>
    ''' <param name="_newFact"></param>
    ''' <remarks></remarks>
    Private Sub GereIntegrationAcompteSansFactureExistente(_newFact As Facture2018, _integrationEnComptaAfaire As Boolean)
        ' Needs a saved header with a positive id and a foot. The helper creates a deposit invoice
        ' from this document; a positive returned id is added to the foot's deposit links and
        ' handled as an existing deposit invoice, while 0 or less stops here.
        If Not _newFact Is Nothing AndAlso Not _newFact.FactEntete Is Nothing AndAlso Not _newFact.FactPied Is Nothing AndAlso _newFact.FactEntete.Id > 0 Then
            Dim IdFactAcompte As Integer = m_Fact2018Helper.CreateFactureAcompte(_newFact, Nothing)
            If IdFactAcompte > 0 Then
                _newFact.FactPied.LstIdFactAcompte.Add(IdFactAcompte)
                GereIntegrationAcompteAvecFactureExistente(_newFact, _integrationEnComptaAfaire)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Intégration de la deduction des acomptes versées correpondant a des factures existante pendant le règlement de la facture 
    ''' </summary>
    ''' <param name="_newFact"></param>
    ''' <param name="_integrationEnComptaAfaire"></param>
    ''' <remarks></remarks>
    Private Sub GereIntegrationAcompteAvecFactureExistente(_newFact As Facture2018, _integrationEnComptaAfaire As Boolean)
        'On integre de manière classique la facture

        If Not _newFact Is Nothing AndAlso Not _newFact.FactEntete Is Nothing AndAlso Not _newFact.FactPied Is Nothing Then
            ' When posting, the invoice is marked FactureIntegre and its sale entries generated
            ' unless it is already paid or posted. Each linked deposit invoice with a positive id
            ' is then reloaded; if not yet posted the user may post it, after drawing a definitive
            ' number when it was estimated and numbering is automatic. Unless already deducted it
            ' then becomes FacturePayeAcompteDeduite and a deduction entry is written, so a second
            ' run adds no second deduction.
            If _integrationEnComptaAfaire = True Then
                If _newFact.FactEntete.Statut <> StatutFacture2018Enum.FacturePaye AndAlso _newFact.FactEntete.Statut <> StatutFacture2018Enum.FactureIntegre Then
                    _newFact.FactEntete.Statut = StatutFacture2018Enum.FactureIntegre
                    m_svcFact2018.UpdateFactEntete(_newFact.FactEntete)

                    m_Fact2018Helper.IntegreFactureVenteEnCompta(_newFact)

                End If
                'Occurence d'acompte liés donc on doit déduire les factures liés 
                If _newFact.FactPied.LstIdFactAcompte.Count > 0 Then
                    For Each IdFacAcompte In _newFact.FactPied.LstIdFactAcompte
                        If IdFacAcompte > 0 Then
                            Dim _FactAcompte = m_Fact2018Helper.GetFactureCompleteByIdEntete(IdFacAcompte)
                            If Not _FactAcompte Is Nothing AndAlso Not _FactAcompte.FactEntete Is Nothing AndAlso _FactAcompte.FactEntete.Id > 0 AndAlso Not _FactAcompte.FactPied Is Nothing Then

                                'intégration de la facture d'acompte car elle n'a jamais été intégré / validée en comptabilité
                                If _FactAcompte.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEstimeAvalider _
                                    OrElse _FactAcompte.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteAvaliderAvecNumerotationChoisie _
                                    OrElse _FactAcompte.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEditerSaufIntegration _
                                    OrElse _FactAcompte.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEstimeNonAvalider Then
                                    ' Declining leaves the deposit invoice without entries, but it
                                    ' is still marked deducted just below.
                                    Dim msg As String = "La facture d'acompte " & _FactAcompte.FactEntete.NumFacture & " n'a pas encore été intégré en comptabilité, voulez vous générer des écritures pour cette facture ?"
                                    If MessageBox.Show(msg, "Intégration facture d'acompte", System.Windows.MessageBoxButton.YesNo, MessageBoxImage.Question) = System.Windows.MessageBoxResult.Yes Then

                                        'Récup de la numerotation "professionnelle"
                                        If _FactAcompte.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEstimeAvalider Then
                                            ' The automatic numbering test reads this screen's
                                            ' checkbox together with the application setting.
                                            Dim isRefFacture As Boolean = m_AppContext.CompteurFacture.UseNumerotationFactureAuto AndAlso chkNumerotationFactureAuto.IsChecked = True
                                            If isRefFacture = True Then
                                                _FactAcompte.FactEntete.NumFacture = m_Fact2018Helper.GetNextNumeroDeFactureProd()
                                            End If
                                        End If

                                        'intégration de la facture d'acompte
                                        m_Fact2018Helper.IntegreFactureVenteEnCompta(_FactAcompte)
                                    End If
                                End If

                                'Et maintenant on deduit la facture d'acompte
                                If _FactAcompte.FactEntete.Statut <> StatutFacture2018Enum.FacturePayeAcompteDeduite Then
                                    ' The header written here also carries any definitive number
                                    ' drawn above.
                                    _FactAcompte.FactEntete.Statut = StatutFacture2018Enum.FacturePayeAcompteDeduite
                                    m_svcFact2018.UpdateFactEntete(_FactAcompte.FactEntete)

                                    'Integration de l'ecriture de déduction d'acompte versée acompte
                                    m_Fact2018Helper.IntegreDeductionFactureACompteDeFacture(_newFact, _FactAcompte)
                                End If
                            End If
                        End If
                    Next
                End If

            Else
                ' Without posting, each linked deposit invoice gets a definitive number when
                ' estimated with automatic numbering, and the three not-yet-posted statuses listed
                ' become FactureAcompteEstimeNonAvalider; its header is written whatever its
                ' status.
                If _newFact.FactPied.LstIdFactAcompte.Count > 0 Then
                    For Each iddemand In _newFact.FactPied.LstIdFactAcompte
                        If iddemand > 0 Then
                            Dim _FactAcompte = m_Fact2018Helper.GetFactureCompleteByIdEntete(iddemand)
                            If Not _FactAcompte Is Nothing AndAlso Not _FactAcompte.FactEntete Is Nothing AndAlso _FactAcompte.FactEntete.Id > 0 AndAlso Not _FactAcompte.FactPied Is Nothing Then

                                If _FactAcompte.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEstimeAvalider Then
                                    Dim isRefFacture As Boolean = m_AppContext.CompteurFacture.UseNumerotationFactureAuto AndAlso chkNumerotationFactureAuto.IsChecked = True
                                    If isRefFacture = True Then
                                        _FactAcompte.FactEntete.NumFacture = m_Fact2018Helper.GetNextNumeroDeFactureProd()
                                    End If
                                End If

                                If _FactAcompte.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEstimeAvalider _
                                        OrElse _FactAcompte.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteAvaliderAvecNumerotationChoisie _
                                        OrElse _FactAcompte.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEditerSaufIntegration Then
                                    _FactAcompte.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEstimeNonAvalider
                                End If

                                m_svcFact2018.UpdateFactEntete(_FactAcompte.FactEntete)
                            End If
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Definitive deposit-invoice print. Deposit invoices edited but not posted, deducted or posted
    ''' keep their id and go through the partial update; others are dated today, set to
    ''' FactureAcompteEditerNonIntegrer when posting or FactureAcompteEditerSaufIntegration when
    ''' estimated, and saved. When posting, sale entries are generated, the user may record the
    ''' payment received, and the entries are stamped with the invoice number.
    ''' </summary>
    Private Sub PrintFactureAcompte()

        If checkValues() Then

            Dim _diagWait = New CtrlProgressBarSimple
            _diagWait.ProgressBar1.Value = 0
            _diagWait.ProgressBar1.Maximum = 10
            _diagWait.TitreProgressBar = "Recherche des informations, merci de patienter..."
            _diagWait.Label1.Text = ""
            _diagWait.Label1.Visible = False
            _diagWait.AfficheUniquementBoutonFermer = True
            Dim _frm = New FrmContainer(_diagWait)
            _frm.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
            _frm.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            _frm.Show()

            DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

            Dim isSansTva As Boolean = False
            Dim LigneRemarque As System.Text.StringBuilder = New Text.StringBuilder
            Dim integrerEnCompta As Boolean = False
            Dim msgIntegration As String = ""

            UpdateFacture()

            If chkIntegreEnCompta.IsChecked = True Then
                If CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.FactureAcompteEditerNonIntegrer AndAlso CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.FacturePayeAcompteDeduite AndAlso CurrentFacture2018.FactEntete.Statut <> StatutFacture2018Enum.FactureAcompteIntegre Then
                    msgIntegration = "Attention, la facture va être intégérée en comptabilité et vous ne pourrez plus la modifier, voulez-vous continuer ? "
                    msgIntegration = msgIntegration & Environment.NewLine & Environment.NewLine
                    msgIntegration = msgIntegration & "Pour faire une simple edition, décocher la case 'intégrer en comptabilité'"

                    If MessageBox.Show(msgIntegration, "Impression facture d'acompte définitive", System.Windows.MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.Yes) = Windows.MessageBoxResult.Yes Then
                        integrerEnCompta = True
                    Else
                        _frm.Close()
                        Exit Sub
                    End If
                End If
            End If

            DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 5

            ' A definitive number is drawn only for an estimated deposit invoice with automatic
            ' numbering in both the settings and this screen.
            If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEstimeAvalider Then
                Dim isRefFacture As Boolean = m_AppContext.CompteurFacture.UseNumerotationFactureAuto AndAlso chkNumerotationFactureAuto.IsChecked = True
                If isRefFacture = True Then
                    CurrentFacture2018.FactEntete.NumFacture = m_Fact2018Helper.GetNextNumeroDeFactureProd()
                End If
            End If

            Dim IdFac As Integer = 0

            ' The partial update itself asks for confirmation only when it finds a difference, so
            ' no change test is needed here.
            If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEditerNonIntegrer OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePayeAcompteDeduite OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteIntegre Then
                IdFac = CurrentFacture2018.FactEntete.Id
                UpdateModificationAutoriseInFactureIntegree(CurrentFacture2018)
            Else
                CurrentFacture2018.FactEntete.DateEdition = Date.Now
                If integrerEnCompta = True Then
                    CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEditerNonIntegrer
                Else
                    If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEstimeAvalider Then
                        CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEditerSaufIntegration
                    End If
                End If
                IdFac = m_Fact2018Helper.SaveFacture(CurrentFacture2018)
            End If

            DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6

            If Not IdFac <= 0 Then
                'recherche des infos de facture
                Dim CurrentFacture = m_Fact2018Helper.GetFactureCompleteByIdEntete(IdFac)

                If Not CurrentFacture Is Nothing Then


                    If integrerEnCompta = True Then
                        Dim idfact As Integer = m_Fact2018Helper.IntegreFactureVenteEnCompta(CurrentFacture)

                        'Integration du reglement facture sur acompte
                        Dim msgReglementAcomtpe As String = "Voulez-vous saisir le règlement effectué pour l'acompte ?"
                        ' The payment dialog opens prefilled with the deposit's net amount, its
                        ' creation date and this deposit invoice as the only linked header.
                        If (MessageBox.Show(msgReglementAcomtpe, "Saisie Règlement", MessageBoxButton.YesNo) = MessageBoxResult.Yes) Then
                            'Creer reglement et l'integrer en compta
                            Dim lstEnt As New FactEntete2018List
                            lstEnt.Add(CurrentFacture.FactEntete)
                            Dim newReglement As New Reglement
                            newReglement.TypeReglement = TypeReglementEnum.Acompte
                            newReglement.IdFactEntete = 0
                            newReglement.Libelle = "Acompte " & CurrentFacture.FactEntete.NumFacture
                            newReglement.IdModeReglement = ModeReglementEnum.Aucun
                            newReglement.IdFactEntete = CurrentFacture.FactEntete.Id
                            newReglement.DateReglement = CurrentFacture.FactEntete.DateCreation
                            newReglement.Montant = CurrentFacture.FactPied.NetAPayer

                            Dim ctrlReglement As New CtrlReglement
                            ctrlReglement.EstCreationAcompteFacture = True
                            ctrlReglement.LstFactEnteteLiee = lstEnt
                            ctrlReglement.CurrentReglement = newReglement
                            ctrlReglement.PerformLoad()
                            ctrlReglement.ShowReglement()
                            Dim Frmcont As New FrmContainer(ctrlReglement)
                            If Frmcont.ShowDialog = Windows.Forms.DialogResult.OK Then
                                ctrlReglement.updateReglement()
                                Dim _Reglement = ctrlReglement.CurrentReglement
                                ' The new payment's Id is the one the insert gave the new row.
                                ' Posting the payment needs this Id.
                                _Reglement.IdReglement = m_svcFact2018.InsertReglement(_Reglement)
                                'Intégration en comptabilité
                                Dim msgErr As String = ""
                                ' Posting problems come back through msgErr and are only
                                ' displayed; the outstanding amount is updated in any case.
                                m_Fact2018Helper.IntegrerReglementEnCompta(_Reglement, msgErr)
                                If msgErr <> "" Then
                                    MessageBox.Show(msgErr)
                                End If
                                ' The outstanding amount is this screen's invoice amount minus the
                                ' payments GetReglementDejaVerser finds for CurrentFacture2018's
                                ' header.
                                CurrentFacture.FactEntete.RestantARegler = CurrentFacture2018.FactEntete.MontantFacture - GetReglementDejaVerser()
                                m_svcFact2018.UpdateFactEntete(CurrentFacture.FactEntete)
                            End If
                        End If

                        DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7

                        ' Every entry filtered by this header id gets the deposit invoice number
                        ' as piece reference.
                        Dim _filtreComptaTmp = New EcritureComptableFiltre
                        _filtreComptaTmp.IdFactEntete = IdFac
                        Dim lstEcritureTmp = m_svcFact2018.GetEcritureComptableListByFiltre(_filtreComptaTmp)
                        If Not lstEcritureTmp Is Nothing AndAlso lstEcritureTmp.Count > 0 Then
                            For Each ecriture In lstEcritureTmp
                                ecriture.ReferencePiece = CurrentFacture.FactEntete.NumFacture
                                m_svcFact2018.UpdateEcritureComptable(ecriture)
                            Next
                        End If
                    End If

                    DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8

                    Dim rdata As RapportData = m_Fact2018Helper.PreparePrintableFacture(CurrentFacture, LigneRemarque, isSansTva, CShort(CboRapportTypeWpf1.SelectedRapportType.id))
                    'affectation spécifique
                    rdata.LibelleDateFacture = "Date de facture"
                    rdata.Titre = "FACTURE D'ACOMPTE"

                    DirectCast(_frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10

                    AfficheRapport(rdata)

                    _frm.Hide()
                End If

                RaffraichiInfoSuiteEnregistrment(IdFac)
            Else
                MessageBox.Show("Erreur : le logiciel ne parvient pas à retouver la facture à imprimer, code erreur : null FactEntete")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Writes the permitted changes of an issued document. The stored copy is reloaded and compared
    ''' field by field; agency, both coordinates texts, client (only when no deposit invoice is
    ''' linked), dates, contract id, four foot texts and each line's label and order are copied onto
    ''' it, never amounts, number or status. If anything differs and the settings allow changing
    ''' posted documents, the user confirms and only the changed parts are written; otherwise a
    ''' message says saving is not allowed.
    ''' </summary>
    Private Sub UpdateModificationAutoriseInFactureIntegree(_CurrentFacture2018 As Facture2018)
        If Not _CurrentFacture2018 Is Nothing AndAlso Not _CurrentFacture2018.FactEntete Is Nothing AndAlso _CurrentFacture2018.FactEntete.Id > 0 AndAlso Not _CurrentFacture2018.FactPied Is Nothing Then

            Dim updEntete As Boolean = False
            Dim updLigne As Boolean = False
            Dim updPied As Boolean = False

            Dim currFact As Facture2018 = m_Fact2018Helper.GetFactureCompleteByIdEntete(_CurrentFacture2018.FactEntete.Id)
            If Not currFact Is Nothing AndAlso Not currFact.FactEntete Is Nothing AndAlso currFact.FactEntete.Id = _CurrentFacture2018.FactEntete.Id AndAlso Not currFact.FactEntete Is Nothing Then

                If currFact.FactEntete.IdAgenceVendeur <> _CurrentFacture2018.FactEntete.IdAgenceVendeur Then
                    currFact.FactEntete.IdAgenceVendeur = _CurrentFacture2018.FactEntete.IdAgenceVendeur
                    updEntete = True
                End If
                ' String comparison in the language treats Nothing and an empty string as equal,
                ' so clearing a text stored as Nothing is not a change.
                If currFact.FactEntete.CoordonneeAgenceSurFacture <> _CurrentFacture2018.FactEntete.CoordonneeAgenceSurFacture Then
                    currFact.FactEntete.CoordonneeAgenceSurFacture = _CurrentFacture2018.FactEntete.CoordonneeAgenceSurFacture
                    updEntete = True
                End If

                If currFact.FactPied.LstIdFactAcompte.Count <= 0 Then
                    'c'est un reglement par acompte donc on ne peut pas changer le client
                    If currFact.FactEntete.IdClientFacturer <> _CurrentFacture2018.FactEntete.IdClientFacturer Then
                        currFact.FactEntete.IdClientFacturer = _CurrentFacture2018.FactEntete.IdClientFacturer
                        updEntete = True
                    End If
                End If


                If currFact.FactEntete.CoordonneeClientSurFacture <> _CurrentFacture2018.FactEntete.CoordonneeClientSurFacture Then
                    currFact.FactEntete.CoordonneeClientSurFacture = _CurrentFacture2018.FactEntete.CoordonneeClientSurFacture
                    updEntete = True
                End If

                If currFact.FactEntete.DateCreation <> _CurrentFacture2018.FactEntete.DateCreation Then
                    currFact.FactEntete.DateCreation = _CurrentFacture2018.FactEntete.DateCreation
                    updEntete = True
                End If

                ' DateEdition is nullable; a comparison involving Nothing gives Nothing, which If
                ' treats as not different.
                If currFact.FactEntete.DateEdition <> _CurrentFacture2018.FactEntete.DateEdition Then
                    currFact.FactEntete.DateEdition = _CurrentFacture2018.FactEntete.DateEdition
                    updEntete = True
                End If

                If currFact.FactEntete.DateEcheance <> _CurrentFacture2018.FactEntete.DateEcheance Then
                    currFact.FactEntete.DateEcheance = _CurrentFacture2018.FactEntete.DateEcheance
                    updEntete = True
                End If

                If currFact.FactEntete.IdMasterEvt <> _CurrentFacture2018.FactEntete.IdMasterEvt Then
                    currFact.FactEntete.IdMasterEvt = _CurrentFacture2018.FactEntete.IdMasterEvt
                    updEntete = True
                End If


                If currFact.FactPied.MentionsLegales <> _CurrentFacture2018.FactPied.MentionsLegales Then
                    currFact.FactPied.MentionsLegales = _CurrentFacture2018.FactPied.MentionsLegales
                    updPied = True
                End If

                If currFact.FactPied.TextAvantLigneFacture <> _CurrentFacture2018.FactPied.TextAvantLigneFacture Then
                    currFact.FactPied.TextAvantLigneFacture = _CurrentFacture2018.FactPied.TextAvantLigneFacture
                    updPied = True
                End If

                If currFact.FactPied.TextPiedFacture <> _CurrentFacture2018.FactPied.TextPiedFacture Then
                    currFact.FactPied.TextPiedFacture = _CurrentFacture2018.FactPied.TextPiedFacture
                    updPied = True
                End If

                If currFact.FactPied.TextDetailsReduction <> _CurrentFacture2018.FactPied.TextDetailsReduction Then
                    currFact.FactPied.TextDetailsReduction = _CurrentFacture2018.FactPied.TextDetailsReduction
                    updPied = True
                End If

                If Not _CurrentFacture2018.FactLignes Is Nothing AndAlso _CurrentFacture2018.FactLignes.Count > 0 Then
                    If Not currFact.FactLignes Is Nothing AndAlso currFact.FactLignes.Count > 0 Then
                        For Each _ligne In _CurrentFacture2018.FactLignes
                            For Each _CurrLigne In currFact.FactLignes
                                If _ligne.Id = _CurrLigne.Id Then
                                    If _ligne.LibelleLigne <> _CurrLigne.LibelleLigne Then
                                        _CurrLigne.LibelleLigne = _ligne.LibelleLigne
                                        updLigne = True
                                    End If

                                    If _ligne.OrdreLigneSurFacture <> _CurrLigne.OrdreLigneSurFacture Then
                                        _CurrLigne.OrdreLigneSurFacture = _ligne.OrdreLigneSurFacture
                                        updLigne = True
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If

                If updEntete = True OrElse updLigne = True OrElse updPied = True Then
                    ' AutoriseModificationFactureIntegree in the settings decides whether any
                    ' detected change may be written.
                    If m_AppContext.AutoriseModificationFactureIntegree = True Then

                        Dim msg = New System.Text.StringBuilder("Des changements ont été detectés par rapport à la facture intégrée en comptabilité, voulez-vous mettre à jour cette facture ?")
                        msg.AppendLine()
                        msg.AppendLine()
                        msg.AppendLine("Note : seule les informations non sensibles seront modifiées, les montants ne seront pas mis à jour")
                        If MessageBox.Show(msg.ToString, "Modification facture intégrée", System.Windows.MessageBoxButton.YesNo, MessageBoxImage.Question) = Windows.MessageBoxResult.Yes Then
                            If updEntete Then
                                m_svcFact2018.UpdateFactEntete(currFact.FactEntete)
                            End If
                            If updPied Then
                                m_svcFact2018.UpdateFactPied(currFact.FactPied)
                            End If
                            ' When any line changed, every stored line is written back, unchanged
                            ' ones included.
                            If updLigne Then
                                For Each _lignefact In currFact.FactLignes
                                    m_svcFact2018.UpdateFactLigne2018(_lignefact)
                                Next
                            End If
                        End If
                    Else
                        Dim msg As String = "Enregistrement des modifications non autorisé, votre configuration ne vous permet pas de modifier un document déjà intégré en comptabilité."
                        MessageBox.Show(msg, "Modification non autorisée", System.Windows.MessageBoxButton.OK, MessageBoxImage.Information)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Tells whether the screen's copy differs from storage in header agency, client, both
    ''' coordinates texts, dates, number and contract id, three foot texts, the line count, and each
    ''' matching line's label and order. Returns False for an unsaved document or when the stored
    ''' copy cannot be loaded; line comparisons run only when both sides have lines.
    ''' </summary>
    Private Function DetecteModification(_CurrentFacture2018 As Facture2018) As Boolean
        Dim modification As Boolean = False

        If Not _CurrentFacture2018 Is Nothing AndAlso Not _CurrentFacture2018.FactEntete Is Nothing AndAlso _CurrentFacture2018.FactEntete.Id > 0 AndAlso Not _CurrentFacture2018.FactPied Is Nothing Then

            Dim currFact As Facture2018 = m_Fact2018Helper.GetFactureCompleteByIdEntete(_CurrentFacture2018.FactEntete.Id)

            If Not currFact Is Nothing AndAlso Not currFact.FactEntete Is Nothing AndAlso currFact.FactEntete.Id = _CurrentFacture2018.FactEntete.Id AndAlso Not currFact.FactEntete Is Nothing Then

                If currFact.FactEntete.IdAgenceVendeur <> _CurrentFacture2018.FactEntete.IdAgenceVendeur Then
                    modification = True
                End If

                If currFact.FactEntete.CoordonneeAgenceSurFacture <> _CurrentFacture2018.FactEntete.CoordonneeAgenceSurFacture Then
                    modification = True
                End If

                If currFact.FactEntete.IdClientFacturer <> _CurrentFacture2018.FactEntete.IdClientFacturer Then
                    modification = True
                End If

                If currFact.FactEntete.CoordonneeClientSurFacture <> _CurrentFacture2018.FactEntete.CoordonneeClientSurFacture Then
                    modification = True
                End If

                If currFact.FactEntete.DateCreation <> _CurrentFacture2018.FactEntete.DateCreation Then
                    modification = True
                End If

                ' The same Nothing rule for nullable dates applies to this comparison.
                If currFact.FactEntete.DateEdition <> _CurrentFacture2018.FactEntete.DateEdition Then
                    modification = True
                End If

                If currFact.FactEntete.DateEcheance <> _CurrentFacture2018.FactEntete.DateEcheance Then
                    modification = True
                End If

                ' A different number counts as a change here, although the partial update never
                ' copies it.
                If currFact.FactEntete.NumFacture <> _CurrentFacture2018.FactEntete.NumFacture Then
                    modification = True
                End If

                If currFact.FactEntete.IdMasterEvt <> _CurrentFacture2018.FactEntete.IdMasterEvt Then
                    modification = True
                End If

                If currFact.FactPied.MentionsLegales <> _CurrentFacture2018.FactPied.MentionsLegales Then
                    modification = True
                End If

                If currFact.FactPied.TextAvantLigneFacture <> _CurrentFacture2018.FactPied.TextAvantLigneFacture Then
                    modification = True
                End If

                If currFact.FactPied.TextPiedFacture <> _CurrentFacture2018.FactPied.TextPiedFacture Then
                    modification = True
                End If

                If Not _CurrentFacture2018.FactLignes Is Nothing AndAlso _CurrentFacture2018.FactLignes.Count > 0 Then
                    If Not currFact.FactLignes Is Nothing AndAlso currFact.FactLignes.Count > 0 Then

                        If currFact.FactLignes.Count <> _CurrentFacture2018.FactLignes.Count Then
                            modification = True
                        End If

                        For Each _ligne In _CurrentFacture2018.FactLignes
                            For Each _CurrLigne In currFact.FactLignes
                                If _ligne.Id = _CurrLigne.Id Then
                                    If _ligne.LibelleLigne <> _CurrLigne.LibelleLigne Then
                                        modification = True
                                    End If

                                    If _ligne.OrdreLigneSurFacture <> _CurrLigne.OrdreLigneSurFacture Then
                                        modification = True
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If
            End If
        End If

        Return modification

    End Function

    ''' <summary>
    ''' Quotes are always stored as DevisEditerNonIntegre with today's edition date, whatever their
    ''' earlier status, then reloaded, printed as DEVIS and redrawn; there is no progress window and
    ''' no accounting step.
    ''' </summary>
    Private Sub PrintDevis()
        If checkValues() Then
            Dim isSansTva As Boolean = False
            Dim LigneRemarque As System.Text.StringBuilder = New Text.StringBuilder
            Dim integrerEnCompta As Boolean = False
            Dim msgIntegration As String = ""

            UpdateFacture()

            Dim IdFac As Integer = 0

            CurrentFacture2018.FactEntete.DateEdition = Date.Now
            CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.DevisEditerNonIntegre
            IdFac = m_Fact2018Helper.SaveFacture(CurrentFacture2018)


            If Not IdFac <= 0 Then
                'recherche des infos de facture
                Dim CurrentFacture = m_Fact2018Helper.GetFactureCompleteByIdEntete(IdFac)

                If Not CurrentFacture Is Nothing Then

                    Dim rdata As RapportData = m_Fact2018Helper.PreparePrintableFacture(CurrentFacture, LigneRemarque, isSansTva, CShort(CboRapportTypeWpf1.SelectedRapportType.id))
                    'affectation spécifique
                    rdata.LibelleDateFacture = "Date de devis"
                    rdata.Titre = "DEVIS"

                    AfficheRapport(rdata)
                End If

                RaffraichiInfoSuiteEnregistrment(IdFac)

            Else
                MessageBox.Show("Erreur : le logiciel ne parvient pas à retouver la facture à imprimer, code erreur : null FactEntete")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dispatch uses the header's type; quotes print exactly as with the main print button.
    ''' </summary>
    Private Sub btnPrintProforma_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnPrintProforma.Click
        If CurrentFacture2018.FactEntete.TypeFacture = FactureTypeEnum.Facture Then
            PrintFactureProforma()

        ElseIf CurrentFacture2018.FactEntete.TypeFacture = FactureTypeEnum.FactureAcompte Then
            PrintFactureAcompteProforma()

        ElseIf CurrentFacture2018.FactEntete.TypeFacture = FactureTypeEnum.Avoir Then
            PrintAvoirProforma()
        ElseIf CurrentFacture2018.FactEntete.TypeFacture = FactureTypeEnum.Devis Then
            PrintDevis()
        End If
    End Sub

    ''' <summary>
    ''' Proforma credit-note print: passes True for isSansTva where the definitive prints pass
    ''' False. An issued credit note prints its stored copy without saving; any other is saved with
    ''' the screen's values, with no status or number change, and then printed.
    ''' </summary>
    Private Sub PrintAvoirProforma()
        If checkValues() Then
            Dim isSansTva As Boolean = True
            Dim LigneRemarque = New System.Text.StringBuilder

            UpdateFacture()
            Dim IdFac As Integer
            If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirRembourse _
                        OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirEditerNonIntegre _
                        OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.AvoirIntegre Then
                ' Screen edits to an issued credit note are not stored by a proforma print.
                IdFac = CurrentFacture2018.FactEntete.Id

            Else
                IdFac = m_Fact2018Helper.SaveFacture(CurrentFacture2018)
            End If

            If IdFac > 0 Then
                'recherche des infos de facture
                Dim CurrentFacture = m_Fact2018Helper.GetFactureCompleteByIdEntete(IdFac)

                If Not CurrentFacture Is Nothing Then

                    Dim rdata As RapportData = m_Fact2018Helper.PreparePrintableFacture(CurrentFacture, LigneRemarque, isSansTva, CShort(CboRapportTypeWpf1.SelectedRapportType.id))
                    'affectation spécifique
                    rdata.LibelleDateFacture = "Date de facture"
                    rdata.Titre = "AVOIR"

                    AfficheRapport(rdata)

                End If

                RaffraichiInfoSuiteEnregistrment(IdFac)
            Else
                MessageBox.Show("Erreur : le logiciel ne parvient pas à retouver la facture d'avoir à imprimer, code erreur : null FactEntete")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Proforma invoice print built like the credit-note one; a draft without a number first gets a
    ''' provisional number so the print shows one.
    ''' </summary>
    Private Sub PrintFactureProforma()

        If checkValues() Then
            Dim isSansTva As Boolean = True
            Dim LigneRemarque = New System.Text.StringBuilder

            UpdateFacture()
            Dim IdFac As Integer
            If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureEditerNonIntegrer _
                        OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureIntegre _
                        OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePaye Then
                IdFac = CurrentFacture2018.FactEntete.Id

            Else
                If CurrentFacture2018.FactEntete.NumFacture = "" Then
                    CurrentFacture2018.FactEntete.NumFacture = m_Fact2018Helper.GetNextNumeroDeFactureProvisoire()
                End If
                IdFac = m_Fact2018Helper.SaveFacture(CurrentFacture2018)
            End If

            If IdFac > 0 Then
                'recherche des infos de facture
                Dim CurrentFacture = m_Fact2018Helper.GetFactureCompleteByIdEntete(IdFac)

                If Not CurrentFacture Is Nothing Then

                    Dim rdata As RapportData = m_Fact2018Helper.PreparePrintableFacture(CurrentFacture, LigneRemarque, isSansTva, CShort(CboRapportTypeWpf1.SelectedRapportType.id))
                    'affectation spécifique
                    rdata.LibelleDateFacture = "Date de facture"
                    rdata.Titre = "FACTURE"

                    AfficheRapport(rdata)
                End If

                RaffraichiInfoSuiteEnregistrment(IdFac)
            Else
                MessageBox.Show("Erreur : le logiciel ne parvient pas à retouver la facture à imprimer, code erreur : null FactEntete")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Proforma deposit-invoice print: posted, edited-unposted and deducted deposit invoices print
    ''' their stored copy, and drafts get a provisional number when blank and are saved first.
    ''' </summary>
    Private Sub PrintFactureAcompteProforma()
        If checkValues() Then
            Dim isSansTva As Boolean = True
            Dim LigneRemarque = New System.Text.StringBuilder

            UpdateFacture()
            Dim IdFac As Integer
            If CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteIntegre _
                        OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FactureAcompteEditerNonIntegrer _
                        OrElse CurrentFacture2018.FactEntete.Statut = StatutFacture2018Enum.FacturePayeAcompteDeduite Then
                IdFac = CurrentFacture2018.FactEntete.Id

            Else
                If CurrentFacture2018.FactEntete.NumFacture = "" Then
                    CurrentFacture2018.FactEntete.NumFacture = m_Fact2018Helper.GetNextNumeroDeFactureProvisoire()
                End If
                IdFac = m_Fact2018Helper.SaveFacture(CurrentFacture2018)
            End If
            If IdFac > 0 Then
                'recherche des infos de facture
                Dim CurrentFacture = m_Fact2018Helper.GetFactureCompleteByIdEntete(IdFac)

                If Not CurrentFacture Is Nothing Then

                    Dim rdata As RapportData = m_Fact2018Helper.PreparePrintableFacture(CurrentFacture, LigneRemarque, isSansTva, CShort(CboRapportTypeWpf1.SelectedRapportType.id))
                    'affectation spécifique
                    rdata.LibelleDateFacture = "Date de facture"
                    rdata.Titre = "FACTURE D'ACOMPTE"

                    AfficheRapport(rdata)
                End If

                RaffraichiInfoSuiteEnregistrment(IdFac)
            Else
                MessageBox.Show("Erreur : le logiciel ne parvient pas à retouver la facture à imprimer, code erreur : null FactEntete")
            End If

        End If
    End Sub

    Private Sub AfficheRapport(rdata As RapportData)
        ' Opens the report viewer centered, titled with the report's title, 700 wide and 50 less
        ' than the primary screen's working-area height, then hands it the report data.
        Dim frm = New Printing.FrmRapportContainer
        ' A4 vertical
        frm.Width = 700
        frm.Height = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - 50
        frm.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
        frm.Text = rdata.Titre
        frm.AfficheRapport(rdata)
    End Sub

End Class
