' A WinForms user control that lists invoice headers of one kind (facture, avoir, devis or facture
' d'acompte, chosen by TypeFacture) in DataGridView1 and runs the actions on them. Performload
' must run after TypeFacture and AppContext are set: it sets the default period from the current
' fiscal exercise, fills the client and type combos and enables the buttons for that kind. Each
' search clears m_FiltreRecherche, rebuilds it from the controls and binds a SortableBindingList
' of headers; CellValueNeeded then fills the unbound columns from the m_Clients cache, the status
' and type label tools and the header's amounts and dates. Add, edit, duplicate and devis transfer
' open CtrlFactureWpf in a modal FrmContainerWpf, and the grid reloads only when that dialog
' returns Cancel. Deletion is routed by the helper's check and the header status through branches
' gated by AppContext flags, which either delete the document or deactivate it with a
' counter-document.
Imports System.ComponentModel
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.Printing

Public Class CtrlFactures
    Implements IContainable

    ''' <summary>
    ''' Row limit for a search when ChkOnlyDerniereFacture is checked; ShowFactEntetesByFiltre
    ''' copies it into NombreFactureMaxi (0 when unchecked), and Performload writes it into the
    ''' checkbox caption, e.g. "Limiter aux 30 dernières factures ".
    ''' </summary>
    Private m_NbFactureMaxACharger As Int16 = 30
    ''' <summary>
    ''' Created once with the control, so every read of CustomEvents returns this same instance.
    ''' </summary>
    Private myEvents As New ContainableEvents
    ''' <summary>
    ''' Bound to DataGridView1 by ShowFactEntetesByFiltre, which replaces it with a new
    ''' SortableBindingList on each search; FullReloadGrille clears it before that, and AddReglement
    ''' edits one of its items in place.
    ''' </summary>
    Private m_Factentetes As BindingList(Of FactEntete2018)
    ''' <summary>
    ''' Loaded from the agency service on the first search, or again on a later search while Nothing
    ''' or empty.
    ''' </summary>
    Private m_Agences As AgenceList
    ''' <summary>
    ''' Client cache used by CellValueNeeded to turn IdClientFacturer into a name; reloaded after
    ''' each modal invoice dialog that returns Cancel, and on a search while Nothing or empty.
    ''' </summary>
    Private m_Clients As ClientList
    Private m_Exercices As ExerciceComptableList
    ''' <summary>
    ''' Set only when the service returns at least one exercise; it gives Performload its default
    ''' period and ShowFactEntetesByFiltre its clamp when ChkOnlyExerciceCourant is checked.
    ''' </summary>
    Private m_ExerciceCourant As ExerciceComptable
    Private m_svcFact2018 As IServiceFacture2018
    Private m_svcAgence As IServiceAgence
    Private m_svcClient As IServiceClient
    ''' <summary>
    ''' Shared by the delete, deactivate, payment and export paths; it receives its AppContext only
    ''' through the AppContext property setter, so that setter must run before any of those paths.
    ''' </summary>
    Private m_helperFact2018 As New Facture2018Helper
    Private m_TitreFormulaire As String
    Private m_AppContext As ParametrageGeneral
    Private m_CurrentFacture As Facture2018
    ''' <summary>
    ''' Kind of document this list manages, read by Performload for button states, by the add, edit
    ''' and duplicate dialogs for title and type, and by the export title; defaults to Facture.
    ''' </summary>
    Private m_TypeFacture As FactureTypeEnum = FactureTypeEnum.Facture


    ''' <summary>
    ''' The TypeFacture setter only stores the value, so this must be called after it for the
    ''' buttons and captions to match. It sets both period pickers, fills the two combos and sets
    ''' the buttons per type, but binds no rows: the grid stays empty until the first search or
    ''' reload.
    ''' </summary>
    Public Sub Performload()

        ' Fetches the exercises first, because the branch below chooses the default period from
        ' m_ExerciceCourant.
        LoadExerciceCompableCourant()

        If m_ExerciceCourant IsNot Nothing Then

            ' With a current exercise both pickers span it exactly, from its DateDebut to its
            ' DateFin.
            DTP_PeriodeDebut.SetDateTime(m_ExerciceCourant.DateDebut)
            DTP_PeriodeFin.SetDateTime(m_ExerciceCourant.DateFin)
        Else

            ' Without an exercise the period starts on the first of January of the current year
            ' and ends with the current month.
            DTP_PeriodeDebut.SetDateTime(New Date(System.DateTime.Now.Year, 1, 1))

            ' iDernierJourCeMois holds the current year and is passed as the year argument of
            ' GetDernierJourMois.
            Dim iDernierJourCeMois As Integer = DateTime.Now.Year
            ' One day is added to the date GetDernierJourMois returns, and one second is removed
            ' below, so the end bound is the last second of that returned day; a returned day at
            ' 00:00 becomes the same day at 23:59:59.
            Dim premierJourMoisSuivant As Date = GetDernierJourMois(iDernierJourCeMois, DateTime.Now.Month).AddDays(1)

            DTP_PeriodeFin.SetDateTime(premierJourMoisSuivant.AddSeconds(-1))
        End If

        DTP_PeriodeDebut.DTP_DateWidth = 70
        DTP_PeriodeFin.DTP_DateWidth = 70


        DTP_PeriodeDebut.ModeDateSeule = True
        DTP_PeriodeFin.ModeDateSeule = True

        DTP_PeriodeDebut.InitialiseFormat()
        DTP_PeriodeFin.InitialiseFormat()


        '==================================================================================
        CboClient1.ShowElementAucun = False
        ' The client combo offers an all-clients entry and no empty entry, and SelectFirst picks
        ' the first one; a search restricts by client only when the selected client's idClient is
        ' positive.
        CboClient1.ShowTousLesElements = True
        CboClient1.ShowClients()
        CboClient1.SelectFirst()

        CboFactureType1.ShowElementAucun = False
        CboFactureType1.ShowTousLesElements = False
        CboFactureType1.ShowFactureTypes()
        ' The type combo starts on the list's own type; since the search reads this combo, results
        ' are limited to that type unless the user picks another.
        CboFactureType1.SelectFactureTypeById(m_TypeFacture)


        ' Payments and the unpaid-only filter are enabled for facture and acompte lists, devis
        ' transfer only for devis lists, duplication for these four kinds; BtnPrint is hidden in
        ' every branch.
        If m_TypeFacture = FactureTypeEnum.FactureAcompte Then

            BtnPrint.Visible = False
            btnAddReglement.Enabled = True
            btnDupliquerFacture.Enabled = True
            btnTransfertDevisEnFacture.Enabled = False
            ChkOnlyNonSoldee.Enabled = True

            ChkOnlyDerniereFacture.Text = "Limiter aux " & m_NbFactureMaxACharger & " dernières factures "
        ElseIf m_TypeFacture = FactureTypeEnum.Facture Then

            BtnPrint.Visible = False
            btnAddReglement.Enabled = True
            btnTransfertDevisEnFacture.Enabled = False
            btnDupliquerFacture.Enabled = True
            ChkOnlyNonSoldee.Enabled = True

            ChkOnlyDerniereFacture.Text = "Limiter aux " & m_NbFactureMaxACharger & " dernières factures "

        ElseIf m_TypeFacture = FactureTypeEnum.Devis Then
            BtnPrint.Visible = False
            btnAddReglement.Enabled = False
            ChkOnlyNonSoldee.Enabled = False
            btnDupliquerFacture.Enabled = True
            btnTransfertDevisEnFacture.Enabled = True
            ChkOnlyDerniereFacture.Text = "Limiter aux " & m_NbFactureMaxACharger & " derniers devis "

        ElseIf m_TypeFacture = FactureTypeEnum.Avoir Then
            BtnPrint.Visible = False
            btnAddReglement.Enabled = False
            ChkOnlyNonSoldee.Enabled = False
            btnTransfertDevisEnFacture.Enabled = False
            btnDupliquerFacture.Enabled = True
            ChkOnlyDerniereFacture.Text = "Limiter aux " & m_NbFactureMaxACharger & " derniers avoir "
        Else

            ' For any other type every action button is disabled and the remaining-to-pay column
            ' leaves the grid; its Index then becomes -1, so the CellValueNeeded block for it
            ' matches no cell.
            BtnPrint.Visible = False
            btnAddReglement.Enabled = False
            ChkOnlyNonSoldee.Enabled = False
            btnDupliquerFacture.Enabled = False
            btnTransfertDevisEnFacture.Enabled = False
            DataGridView1.Columns.Remove(colBalanceReglement)
        End If

    End Sub

    ''' <summary>
    ''' Gets the three services from ServiceFactory and builds the grid columns once; with
    ''' AutoGenerateColumns off, binding a list shows only the columns made by CreateColumns.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        m_svcFact2018 = ServiceFactory.CreateServiceFacture2018
        m_svcAgence = ServiceFactory.CreateServiceAgence
        m_svcClient = ServiceFactory.CreateServiceClient

        DataGridView1.AutoGenerateColumns = False


        ' With header visual styles off the grid draws its own header styles; data rows alternate
        ' light blue and beige.
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.LightBlue
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        '--------------------------------------------------------------
        CreateColumns()
    End Sub

    ''' <summary>
    ''' Passed to the hosting container as the window title through the Properties property.
    ''' </summary>
    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            ' Also pushes the context into m_helperFact2018; CellValueNeeded reads LimiteA2Decimal
            ' from it for amount cells, so it must be set before rows are displayed.
            m_AppContext = value
            m_helperFact2018.AppContext = m_AppContext
        End Set
    End Property

    Public Property CurrentFacture As Facture2018
        Get
            Return m_CurrentFacture
        End Get
        Set(value As Facture2018)
            m_CurrentFacture = value
        End Set
    End Property

    ''' <summary>
    ''' Storing the type does not reconfigure the screen; Performload must follow for buttons, combo
    ''' and captions to change.
    ''' </summary>
    Public Property TypeFacture As FactureTypeEnum
        Get
            Return m_TypeFacture
        End Get
        Set(value As FactureTypeEnum)
            m_TypeFacture = value
        End Set
    End Property

    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        Try
            ' Ajouter runs its whole body inside its own Try and shows failures with ex.ToString
            ' itself, so its exceptions do not reach the catch here.
            Ajouter()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try
            ' GetSelectedFactEntete2018 returns Nothing unless exactly one row is selected, in
            ' which case the click does nothing.
            Dim tmpFactEntete As FactEntete2018 = GetSelectedFactEntete2018()
            If tmpFactEntete IsNot Nothing Then
                Modifier(tmpFactEntete)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmpFactEntete As FactEntete2018 = GetSelectedFactEntete2018()
            If tmpFactEntete IsNot Nothing Then
                Supprimer(tmpFactEntete)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub BtnPrint_Click(sender As Object, e As EventArgs) Handles BtnPrint.Click
        Try
            Dim tmpFactEntete As FactEntete2018 = GetSelectedFactEntete2018()
            If tmpFactEntete IsNot Nothing Then
                ' Print, payment, duplicate and transfer also require a stored header (Id greater
                ' than 0); edit and delete skip that test.
                If tmpFactEntete.Id > 0 Then
                    Imprimer(tmpFactEntete)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Imprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnAddReglement_Click(sender As Object, e As EventArgs) Handles btnAddReglement.Click
        Try
            Dim tmpFactEntete As FactEntete2018 = GetSelectedFactEntete2018()
            If tmpFactEntete IsNot Nothing Then
                If tmpFactEntete.Id > 0 Then
                    AddReglement(tmpFactEntete)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter Règlement", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
    Private Sub btnDupliquerFacture_Click(sender As Object, e As EventArgs) Handles btnDupliquerFacture.Click
        Try
            Dim tmpFactEntete As FactEntete2018 = GetSelectedFactEntete2018()
            If tmpFactEntete IsNot Nothing Then
                If tmpFactEntete.Id > 0 Then
                    DupliquerFacture(tmpFactEntete)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Duppliquer facture", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub btnTransfertDevisEnFacture_Click(sender As Object, e As EventArgs) Handles btnTransfertDevisEnFacture.Click
        Try
            Dim tmpFactEntete As FactEntete2018 = GetSelectedFactEntete2018()
            If tmpFactEntete IsNot Nothing Then
                If tmpFactEntete.Id > 0 Then
                    TransfertDevisEnFacture(tmpFactEntete)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Transfert devis en facture", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub btnExportViewer_Click(sender As Object, e As EventArgs) Handles btnExportViewer.Click
        Try
            ' The export works from m_FiltreRecherche as it stands: the filter built by the last
            ' search, updated since by the combo, text box and picker handlers.
            ExporterEnTete()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub LoadExerciceCompableCourant()
        ' When the service returns Nothing or an empty list, m_ExerciceCourant keeps its previous
        ' value, which is Nothing on the first call, and Performload falls back to the calendar
        ' period.
        Me.m_Exercices = Me.m_svcFact2018.GetExerciceComptableList()
        If (Not m_Exercices Is Nothing) AndAlso (m_Exercices.Count > 0) Then
            m_ExerciceCourant = Me.m_Exercices.GetExerciceCourant
        End If
    End Sub

    ''' <summary>
    ''' Opens an empty CtrlFactureWpf for the list's type inside a modal container; a type outside
    ''' the four known ones gets no title. Any exception is shown with its full ToString.
    ''' </summary>
    Public Sub Ajouter()
        Try


            Dim newCtrl As New CtrlFactureWpf

            If m_TypeFacture = FactureTypeEnum.Facture Then
                newCtrl.TitreFormulaire = "Facture..."
            ElseIf m_TypeFacture = FactureTypeEnum.Avoir Then
                newCtrl.TitreFormulaire = "Avoir..."
            ElseIf m_TypeFacture = FactureTypeEnum.Devis Then
                newCtrl.TitreFormulaire = "Devis..."
            ElseIf m_TypeFacture = FactureTypeEnum.FactureAcompte Then
                newCtrl.TitreFormulaire = "Facture d'acompte..."
            End If


            newCtrl.TypeFacture = m_TypeFacture
            newCtrl.AppContext = Me.m_AppContext
            ' Type and context are set before PerformLoad so the editor loads with them.
            newCtrl.PerformLoad()

            Dim frm As New FrmContainerWpf(newCtrl, True)
            ' Keeps the editor window at least 1280 by 850 pixels.
            frm.MinimumSize = New System.Drawing.Size(1280, 850)
            Dim res = frm.ShowDialog
            ' Only a Cancel result refreshes: the client list is reloaded first so CellValueNeeded
            ' can name a client created in the dialog, then the grid is rebuilt; any other result
            ' leaves the grid as it was.
            If res = Windows.Forms.DialogResult.Cancel Then
                m_Clients = m_svcClient.GetClientList

                FullReloadGrille()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Clears the bound list before re-querying; because the cleared list stays bound, the grid is
    ''' left empty if CheckDatesFiltre then fails and no new list is bound.
    ''' </summary>
    Private Sub FullReloadGrille()
        If m_Factentetes IsNot Nothing Then
            m_Factentetes.Clear()
        End If
        ShowFactEntetes()
    End Sub

    ''' <summary>
    ''' Opens the editor on the selected header: a new Facture2018 carries only that header object
    ''' from the grid, and ShowFacture runs after PerformLoad, once the header, type and context are
    ''' attached. Same refresh rule on Cancel as Ajouter; exceptions go to the caller.
    ''' </summary>
    Public Sub Modifier(ByVal tmpFactEntete As FactEntete2018)

        Dim newCtrl As New CtrlFactureWpf

        If m_TypeFacture = FactureTypeEnum.Facture Then
            newCtrl.TitreFormulaire = "Facture..."
        ElseIf m_TypeFacture = FactureTypeEnum.Avoir Then
            newCtrl.TitreFormulaire = "Avoir..."
        ElseIf m_TypeFacture = FactureTypeEnum.Devis Then
            newCtrl.TitreFormulaire = "Devis..."
        ElseIf m_TypeFacture = FactureTypeEnum.FactureAcompte Then
            newCtrl.TitreFormulaire = "Facture d'acompte..."
        End If

        newCtrl.TypeFacture = m_TypeFacture
        newCtrl.CurrentFacture2018 = New galrarix.soltetia.CoreStd.Facture2018
        newCtrl.AppContext = Me.m_AppContext
        newCtrl.CurrentFacture2018.FactEntete = tmpFactEntete
        newCtrl.PerformLoad()
        newCtrl.ShowFacture()

        Dim frm As New FrmContainerWpf(newCtrl, True)
        frm.MinimumSize = New System.Drawing.Size(1280, 850)
        Dim res = frm.ShowDialog

        If res = Windows.Forms.DialogResult.Cancel Then
            m_Clients = m_svcClient.GetClientList

            FullReloadGrille()
        End If
    End Sub

    Public Sub Supprimer(ByVal tmpFactEntete As FactEntete2018)
        ' The confirmation names the document by NumFacture, and Button2 (No) is the default, so
        ' pressing Enter does not delete.
        Dim msg As String = String.Format("Confirmez-vous la suppression de ({0})?", tmpFactEntete.NumFacture)

        If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' rapport is filled by CheckIfSuppressionFacturePossible and handed to whichever
            ' procedure runs next; the integrated-document procedure shows it in place of its own
            ' refusal text when it is not empty.
            Dim rapport As New Text.StringBuilder
            ' --- On vérifie si la suppression est possible en génral 
            Dim bContinueSuppression As Boolean = m_helperFact2018.CheckIfSuppressionFacturePossible(tmpFactEntete.Id, rapport)
            ' When the helper refuses, edited avoirs, factures and acomptes go to the
            ' edited-document procedure and every other status to the integrated one; when it
            ' allows, the document is deleted directly. The grid is reloaded after any outcome
            ' once the user said Yes, even when nothing was deleted.
            If bContinueSuppression = False Then
                ' --- Le rapport n'est pas vide car il y a des problèmes à gérer : la suppression n'est pas autorisée
                '     On va gérer les cas de figure en fonction du statut de la facture 
                '     Statut = 2 : Edité
                '          = 8 : Edité papier
                '          = 12 : Imprimé
                If (tmpFactEntete.Statut = StatutFactureEnum.AvoirEditer OrElse tmpFactEntete.Statut = StatutFactureEnum.FactureEditee) OrElse tmpFactEntete.Statut = StatutFactureEnum.FactureAcompteEditee Then
                    ' --- Le document a déjà été édité, il a donc un n° définitif 
                    '      Si on le supprimé on va créer un trou dans la numérotation unique des factures classique (imposé par la loi)

                    LanceProcedureSuppressionDocumentEditee(tmpFactEntete, rapport)

                Else
                    '--- On appelle la procédure qui va traiter le cas ou alors le document a déjà été intégré en compta 
                    '    ie. statut >3
                    LanceProcedureSuppressionDocumentIntegree(tmpFactEntete, rapport)
                End If
            Else
                ' --- La suppression est possible
                m_helperFact2018.DeleteFactureByIdEntete(tmpFactEntete.Id)
            End If

            '--On raffraichie la grille
            FullReloadGrille()

        End If

    End Sub

    ''' <summary>
    ''' Does nothing unless both arguments are non-null. It is only called for the three edited
    ''' statuses, so one of the two messages is always built; a second Yes/No warning follows, and
    ''' AutoriseSuppressionFactureEditee from AppContext then decides between deleting and refusing.
    ''' </summary>
    Private Sub LanceProcedureSuppressionDocumentEditee(ByVal _tmpFactEntete As FactEntete2018, ByVal _rapport As Text.StringBuilder)
        If _tmpFactEntete IsNot Nothing AndAlso _rapport IsNot Nothing Then
            Dim message As String = ""
            If _tmpFactEntete.Statut = StatutFactureEnum.AvoirEditer Then
                ' --- C'est un avoir
                message = "Attention, cet avoir a déjà été édité et possède un n° de facturation définitif. " & Environment.NewLine
                message &= "Si vous le supprimé vous allez briser la numérotation continue des factures imposée par la loi."
                message &= Environment.NewLine & Environment.NewLine & "Etes-vous certain de vouloir supprimer cet avoir ?"

            ElseIf _tmpFactEntete.Statut = StatutFactureEnum.FactureEditee OrElse _tmpFactEntete.Statut = StatutFactureEnum.FactureAcompteEditee Then
                ' --- C'est une facture
                message = "Attention, cette facture a déjà été éditée et possède un n° de facturation définitif. " & Environment.NewLine
                message &= "Si vous la supprimée, vous allez briser la numérotation continue des factures imposée par la loi."
                message &= Environment.NewLine & Environment.NewLine & "Etes-vous certain de vouloir supprimer cette facture ?"
            End If

            ' No default button is given here, so Yes is the default of this second confirmation.
            If MessageBox.Show(message, "Suppression document avec n° final", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                ' ---- On confirme la suppression de la facture ou avoir édité 
                If Me.m_AppContext.AutoriseSuppressionFactureEditee Then
                    ' --- on va voir si le paramètre général m'autorise à supprimer le document
                    ' c'est une onfiguration délcarée dans le fichier xml 
                    ' il est donc impératif de parametrer ceci avec soin 
                    m_helperFact2018.DeleteFactureByIdEntete(_tmpFactEntete.Id)

                    ' After the delete the user is reminded to reuse the freed NumFacture so the
                    ' numbering stays continuous.
                    Dim msg As String = "Suppression effectuée avec succès !" & Environment.NewLine & Environment.NewLine
                    msg &= "N'oubliez pas de réutiliser le n° de facture " & _tmpFactEntete.NumFacture
                    msg &= " pour ne pas briser la chaine de continuité de vos factures"
                    MessageBox.Show(msg, "Document supprimé", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Else
                    ' With the configuration flag off the document is left untouched and only this
                    ' warning is shown.
                    Dim msg As String = "Suppression document non autorisé !" & Environment.NewLine & Environment.NewLine
                    msg &= "Votre configuration ne vous autorise pas à supprimer un document déjà éditée"
                    MessageBox.Show(msg, "Document non supprimé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            End If
        End If
    End Sub

    Private Sub LanceProcedureSuppressionDocumentIntegree(ByVal _tmpFactEntete As FactEntete2018, ByVal _rapport As Text.StringBuilder)
        If _tmpFactEntete IsNot Nothing AndAlso _rapport IsNot Nothing Then

            ' Deactivated documents and the avoirs or factures generated automatically to cancel
            ' another document are never deleted, whatever the configuration says.
            If _tmpFactEntete.Statut = StatutFactureEnum.FactureDesactivee OrElse _tmpFactEntete.Statut = StatutFactureEnum.Avoir_desactiver OrElse _tmpFactEntete.Statut = StatutFactureEnum.FactureAcompteDesactivee Then
                ' 4 : facture désactivée
                ' 14 : facture désactivée (trop percu)
                ' 9 : facture désactivée
                ' --- Non autorisé
                MessageBox.Show("Suppression interdite : impossible de supprimer une facture ou un avoir ayant le statut 'désactivé' ")

            ElseIf _tmpFactEntete.Statut = StatutFactureEnum.AvoirAutoForDesactiveFacture Then
                MessageBox.Show("Suppression interdite : impossible de supprimer un avoir généré automatiquement pour désactiver une facture ")

            ElseIf _tmpFactEntete.Statut = StatutFactureEnum.FactureAutoForDesactiveAvoir Then
                MessageBox.Show("Suppression interdite : impossible de supprimer une facture générée automatiquement pour désactiver un avoir ")


            Else

                ' --- Suppression avoir 
                If _tmpFactEntete.Statut = StatutFactureEnum.AvoirIntegrerEnCompta Then
                    ' 13 : avoir intégré

                    If Me.m_AppContext.AutoriseSuppressionFactureIntegree Then

                        ' AutoriseSuppressionFactureIntegree allows a real deletion of an
                        ' integrated avoir, after a confirmation defaulting to No;
                        ' SupprimeFactureOuAvoirIntegrer then also removes its payments and
                        ' accounting entries.
                        Dim message As String = "Attention, cette facture d'avoir est déjà intégrée en comptabilité, tous les éléments comptables (règlements, écritures ...) liés à cette facture d'avoir seront suprimés. " & Environment.NewLine
                        message &= "Vous allez également rompre la chaine de continuité des factures imposée par la loi"
                        message &= Environment.NewLine & Environment.NewLine
                        message &= "Etes-vous certain de vouloir supprimer cette facture d'avoir ?"

                        If MessageBox.Show(message, "Suppression facture d'avoir intégrée", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                            SupprimeFactureOuAvoirIntegrer(_tmpFactEntete.Id)
                        End If

                    Else
                        ' With the flag off the avoir is not deleted; instead the user is offered
                        ' DesactiveAvoir, which cancels it with a generated invoice.
                        Dim message As String = "Suppression interdite : votre configuration ne vous permet pas de supprimer un avoir ayant déjà été intégré en comptabilité."
                        Dim question As String = "Voulez-vous générer automatiquement une facture pour annuler cet avoir ?"

                        ' A non-empty helper report replaces the standard refusal text; the
                        ' question is always appended after a blank line, so the dialog reads
                        ' report, empty line, question.
                        If _rapport.Length > 0 Then
                            message = _rapport.ToString
                        End If
                        Dim fullMsg As String = message & Environment.NewLine & Environment.NewLine & question

                        If MessageBox.Show(fullMsg, "Générer facture ?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                            DesactiveAvoir(_tmpFactEntete.Id)

                        End If
                    End If

                    ' --- Suppression facture classique
                    ' 3 : facture intégrée

                ElseIf _tmpFactEntete.Statut = StatutFactureEnum.FactureIntegrerEnCompta Then

                    If Me.m_AppContext.AutoriseSuppressionFactureIntegree Then

                        ' Same pattern as the avoir branch for an integrated facture: real
                        ' deletion when the configuration allows it, otherwise deactivation
                        ' through DesactiveFacture.
                        Dim message As String = "Attention, cette facture est déjà intégrée en comptabilité, tous les éléments comptables (règlements, écritures ...) liés à cette facture seront suprimés. " & Environment.NewLine
                        message &= Environment.NewLine & "Vous allez également rompre la chaine de continuité des factures imposée par la loi"
                        message &= Environment.NewLine & Environment.NewLine
                        message &= "Etes-vous certain de vouloir supprimer la facture ?"

                        If MessageBox.Show(message, "Suppression facture intégrée", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                            SupprimeFactureOuAvoirIntegrer(_tmpFactEntete.Id)

                        End If

                    Else
                        Dim message As String = "Suppression interdite : votre configuration ne vous permet pas de supprimer une facture ayant déjà été intégrée en comptabilité."
                        Dim question As String = "Voulez-vous générer une facture d'avoir automatique pour annuler cette facture ?"

                        If _rapport.Length > 0 Then
                            message = _rapport.ToString
                        End If
                        Dim fullMsg As String = message & Environment.NewLine & Environment.NewLine & question

                        If MessageBox.Show(fullMsg, "Générer facture d'avoir?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                            ' DesactiveFacture may still stop here if the user declines its own
                            ' prompt about linked payments.
                            DesactiveFacture(_tmpFactEntete.Id)

                        End If
                    End If

                    ' --- Suppression facture d'acompte   
                    ' 5 : facture d'acompte  

                ElseIf _tmpFactEntete.Statut = StatutFactureEnum.FactureAcompteIntegree Then

                    ' Integrated acompte: deletion when allowed, otherwise
                    ' DesactiveFactureAcompte, which shows a success message once done.
                    If Me.m_AppContext.AutoriseSuppressionFactureIntegree Then

                        Dim message As String = "Attention, cette facture d'acompte est déjà intégrée en comptabilité, tous les éléments comptables (règlements, écritures ...) liés à cette facture seront suprimés. " & Environment.NewLine
                        message &= Environment.NewLine & "Vous allez également rompre la chaine de continuité des factures imposée par la loi"
                        message &= Environment.NewLine & Environment.NewLine
                        message &= "Etes-vous certain de vouloir supprimer cette facture ?"

                        If MessageBox.Show(message, "Suppression facture intégrée", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                            SupprimeFactureOuAvoirIntegrer(_tmpFactEntete.Id)

                        End If

                    Else
                        Dim message As String = "Suppression interdite : votre configuration ne vous permet pas de supprimer une facture ayant déjà été intégrée en comptabilité."
                        Dim question As String = "Voulez-vous générer une facture d'avoir automatique pour annuler cette facture ?"

                        If _rapport.Length > 0 Then
                            message = _rapport.ToString
                        End If
                        Dim fullMsg As String = message & Environment.NewLine & Environment.NewLine & question

                        If MessageBox.Show(fullMsg, "Générer facture d'avoir?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                            DesactiveFactureAcompte(_tmpFactEntete.Id)

                        End If
                    End If
                    ' --- Suppression facture d'acompte utilisée 
                ElseIf _tmpFactEntete.Statut = StatutFactureEnum.FactureAcompteIntegreeEtDeduite OrElse _tmpFactEntete.Statut = StatutFactureEnum.FactureAcompteIntegreeAvantCbo Then

                    ' An acompte already deducted in an invoice is never deleted, whatever the
                    ' configuration; only deactivation is offered. A status matched by none of the
                    ' branches in this method ends with no message and no change.
                    Dim message As String = "Suppression interdite : la facture d'acompte est utilisée dans une facture."
                    Dim question As String = "Voulez-vous générer une facture d'avoir automatique pour annuler cette facture ?"

                    If _rapport.Length > 0 Then
                        message = _rapport.ToString
                    End If
                    Dim fullMsg As String = message & Environment.NewLine & Environment.NewLine & question

                    If MessageBox.Show(fullMsg, "Générer facture d'avoir?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                        DesactiveFactureAcompte(_tmpFactEntete.Id)

                    End If

                End If
            End If
        End If
    End Sub

    Private Sub SupprimeFactureOuAvoirIntegrer(ByVal _idEntete As Integer)
        ' Only positive ids are processed; callers have already confirmed, so no question is asked
        ' here.
        If _idEntete > 0 Then

            '--- On supprime les règlements associés une fois qu'on a fait la procedure de desintegration dlla facture ou de l'avoir
            Dim lstReglementsAssocies As ReglementList = m_helperFact2018.GetListReglementForFacture(_idEntete)

            ' Order of work: linked payments are deleted, the acomptes used by this document are
            ' released, the header's accounting entry is deleted and the invoice record goes last,
            ' so every step that works from _idEntete runs while the invoice still exists.
            If (lstReglementsAssocies IsNot Nothing) AndAlso (lstReglementsAssocies.Count > 0) Then
                For Each reglement As Reglement In lstReglementsAssocies
                    m_svcFact2018.DeleteReglementById(reglement.IdReglement)
                Next
            End If
            ' --- on libère les factures d'acompte ayant servi à créer cette facture 
            m_helperFact2018.LibereFactureAcompteSuiteSuppressionFacturePrincipale(_idEntete)

            ' --- on supprime l'écriture comptable 
            m_svcFact2018.DeleteEcritureComptableByIdFactEntete(_idEntete)

            '--- On supprime la facture
            m_svcFact2018.DeleteFactureByIdEntete(_idEntete)


        End If

    End Sub

    ''' <summary>
    ''' Deactivates through DesactiveFactureWithAvoir; linked payments must first be removed with
    ''' the user's consent, and if the user declines nothing changes at all.
    ''' </summary>
    Private Sub DesactiveFacture(ByVal _idEntete As Integer)
        If _idEntete > 0 Then

            ' S'il y a des réglements à supprimer associés à cette facture 

            Dim lstReglementsAssocies As ReglementList = m_helperFact2018.GetListReglementForFacture(_idEntete)
            If (lstReglementsAssocies IsNot Nothing) AndAlso (lstReglementsAssocies.Count > 0) Then
                Dim strMsg As String = " Attention des règlements sont liés à cette facture : "

                For Each reglement As Reglement In lstReglementsAssocies
                    ' Each payment gets a line with its id and amount; a payment 12 of 50 gives "-
                    ' règlement n° 12 (50)", the amount taking the current culture's decimal
                    ' format.
                    strMsg &= Environment.NewLine & "- règlement n° " & reglement.IdReglement & " (" & reglement.Montant & ")"
                Next
                strMsg &= Environment.NewLine & Environment.NewLine & "Ces règlements seront supprimés, voulez vous continuer ?"

                ' No default button is set, so Yes is the default here.
                If MessageBox.Show(strMsg, "Suppression règlements", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then

                    '--- On supprime les réglements 
                    For Each reglement As Reglement In lstReglementsAssocies
                        ' For each payment both the payment and the accounting entry keyed by its
                        ' id are deleted, before the invoice is deactivated.
                        m_svcFact2018.DeleteReglementById(reglement.IdReglement)
                        m_svcFact2018.DeleteEcritureComptableByIdReglement(reglement.IdReglement)
                    Next

                    ' On desactive la facture et on génère un avoir automatique 
                    m_helperFact2018.DesactiveFactureWithAvoir(_idEntete)
                End If
            Else
                ' On desactive la facture et on génère un avoir automatique 
                m_helperFact2018.DesactiveFactureWithAvoir(_idEntete)

            End If

        End If

    End Sub

    Private Sub DesactiveAvoir(ByVal _idEntete As Integer)
        ' Deactivating an avoir generates the invoice that cancels it; its payments are neither
        ' listed nor deleted.
        If _idEntete > 0 Then
            ' On desactive l'avoir
            m_helperFact2018.DesactiveAvoirWithFacture(_idEntete)

        End If

    End Sub

    ''' <summary>
    ''' Same flow as DesactiveFacture, also through DesactiveFactureWithAvoir, with a success
    ''' message after deactivating; declining the payment prompt leaves everything unchanged and
    ''' shows nothing.
    ''' </summary>
    Private Sub DesactiveFactureAcompte(ByVal _idEntete As Integer)
        If _idEntete > 0 Then

            ' S'il y a des réglements à supprimer associés à cette facture 

            Dim lstReglementsAssocies As ReglementList = m_helperFact2018.GetListReglementForFacture(_idEntete)
            If (lstReglementsAssocies IsNot Nothing) AndAlso (lstReglementsAssocies.Count > 0) Then
                Dim strMsg As String = " Attention des règlements sont liés à cette facture : "

                For Each reglement As Reglement In lstReglementsAssocies
                    strMsg &= Environment.NewLine & "- règlement n° " & reglement.IdReglement & " (" & reglement.Montant & ")"
                Next
                strMsg &= Environment.NewLine & Environment.NewLine & "Ces règlements seront supprimés, voulez vous continuer ?"

                If MessageBox.Show(strMsg, "Suppression règlements", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then

                    '--- On supprime les réglements 
                    For Each reglement As Reglement In lstReglementsAssocies
                        m_svcFact2018.DeleteReglementById(reglement.IdReglement)
                        m_svcFact2018.DeleteEcritureComptableByIdReglement(reglement.IdReglement)
                    Next

                    ' On desactive la facture 
                    m_helperFact2018.DesactiveFactureWithAvoir(_idEntete)
                    MessageBox.Show("Facture désactivée avec succès")

                End If
            Else
                ' On desactive la facture 
                m_helperFact2018.DesactiveFactureWithAvoir(_idEntete)
                MessageBox.Show("Facture désactivée avec succès")

            End If

        End If

    End Sub
    ''' <summary>
    ''' Lets the user enter a payment for one header; on OK it saves the payment, integrates it into
    ''' accounting, recomputes the remaining amount and writes it to the database and to the grid
    ''' row.
    ''' </summary>
    Public Sub AddReglement(ByVal _Entete As FactEntete2018)

        Dim newCtrl As New CtrlReglement

        ' The header is the only entry in the payment control's linked list, and it is added
        ' before PerformLoad.
        newCtrl.LstFactEnteteLiee.Add(_Entete)

        newCtrl.PerformLoad()

        Dim frm As New FrmContainer(newCtrl)
        Dim res = frm.ShowDialog

        If res = Windows.Forms.DialogResult.OK Then
            ' updateReglement is called before CurrentReglement is read for saving.
            newCtrl.updateReglement()

            Dim tmpReg As Reglement = newCtrl.CurrentReglement
            ' The saved payment gets the id its insert gave it before it is integrated into
            ' accounting.
            tmpReg.IdReglement = m_svcFact2018.InsertReglement(tmpReg)
            Dim messageIntegrationReglement As String = ""
            ' The flow continues whatever the integration reports; a non-empty
            ' messageIntegrationReglement is only shown.
            m_helperFact2018.IntegrerReglementEnCompta(tmpReg, messageIntegrationReglement)
            If messageIntegrationReglement <> "" Then
                MessageBox.Show(messageIntegrationReglement)
            End If

            ' The full invoice is reloaded using the payment's IdFactEntete, not _Entete.Id.
            Dim factureComplete As Facture2018 = m_helperFact2018.GetFactureCompleteByIdEntete(tmpReg.IdFactEntete)
            If factureComplete IsNot Nothing Then
                If factureComplete.FactEntete.Id > 0 Then

                    ' ReductionSurTTC is deducted only when positive, so a zero or negative
                    ' reduction changes nothing.
                    Dim deduction As Decimal = 0
                    If factureComplete.FactPied.ReductionSurTTC > 0 Then
                        deduction = factureComplete.FactPied.ReductionSurTTC
                    End If
                    ' The sum of payments includes the one just inserted; with MontantFacture 120,
                    ' reduction 20 and payments 70 and 50, 120 - 20 - 120 gives -20, floored to 0
                    ' below; without the reduction and a single 70 payment it would be 50.
                    Dim resteAPayer As Decimal = factureComplete.FactEntete.MontantFacture - deduction - GetReglementDejaVerser(factureComplete.FactEntete)
                    If resteAPayer < 0 Then
                        resteAPayer = 0
                    End If
                    ' The value is saved with UpdateFactEntete and copied into the grid's row
                    ' object, so Refresh repaints the row without a new query.
                    factureComplete.FactEntete.RestantARegler = resteAPayer

                    m_svcFact2018.UpdateFactEntete(factureComplete.FactEntete)

                    _Entete.RestantARegler = resteAPayer
                End If

            End If
            DataGridView1.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Only factures d'acompte print here; a separate helper given the same context reloads the
    ''' complete invoice, and the title is set after preparation so AfficheRapport uses it as window
    ''' text.
    ''' </summary>
    Public Sub Imprimer(ByVal tmpFactEntete As FactEntete2018)
        If tmpFactEntete.TypeFacture = FactureTypeEnum.FactureAcompte Then

            Dim withDetailsOutPuts As Boolean = False
            Dim rapport As New Text.StringBuilder
            Dim tmpHelper As New Facture2018Helper
            tmpHelper.AppContext = m_AppContext

            Dim tmpFacture As Facture2018 = tmpHelper.GetFactureCompleteByIdEntete(tmpFactEntete.Id)
            If tmpFacture IsNot Nothing Then

                Dim rd As RapportData
                ' Details are off, and the acompte is printed with the Facture2018_v2 edition model.
                rd = tmpHelper.PreparePrintableFacture(tmpFacture, rapport, withDetailsOutPuts, EditionTypeEnum.Facture2018_v2)
                rd.Titre = "FACTURE D'ACOMPTE"
                AfficheRapport(rd)
            End If
        Else
            MessageBox.Show("Seul les factures d'acompte sont imprimables depuis cet écran. Pour imprimer une facture classique merci de rendre dans l'écran des factures")
        End If


    End Sub
    Private Sub AfficheRapport(ByVal rdata As RapportData)

        ' Report window 700 pixels wide and 50 pixels shorter than the primary screen's working
        ' area, centred, titled from rdata.Titre.
        Dim frmRdata As New FrmRapportContainer
        frmRdata.Width = 700
        frmRdata.Height = Screen.PrimaryScreen.WorkingArea.Height - 50
        frmRdata.StartPosition = FormStartPosition.CenterScreen
        frmRdata.Text = rdata.Titre
        frmRdata.AfficheRapport(rdata)


    End Sub

    Private Sub DupliquerFacture(ByVal tmpFactEntete As FactEntete2018)

        ' Deactivated documents, automatically generated ones and FactureAcompteIntegreeAvantCbo
        ' acomptes cannot be duplicated. Or evaluates every comparison; the outcome is the same as
        ' with OrElse.
        If tmpFactEntete.Statut = StatutFactureEnum.AvoirAutoForDesactiveFacture Or tmpFactEntete.Statut = StatutFactureEnum.Avoir_desactiver Or tmpFactEntete.Statut = StatutFactureEnum.FactureAcompteDesactivee Or tmpFactEntete.Statut = StatutFactureEnum.FactureAcompteIntegreeAvantCbo Or tmpFactEntete.Statut = StatutFactureEnum.FactureAutoForDesactiveAvoir Or tmpFactEntete.Statut = StatutFactureEnum.FactureDesactivee Then
            MessageBox.Show("Impossible de dupliquer une facture qui a été désactivée ou générée automatiquement par le logiciel")
        Else

            Dim factureComplete As Facture2018 = m_helperFact2018.GetFactureCompleteByIdEntete(tmpFactEntete.Id)
            ' Header, lines and footer must all be loaded; otherwise the method ends without a
            ' message.
            If (factureComplete IsNot Nothing) AndAlso (factureComplete.FactEntete IsNot Nothing) AndAlso (factureComplete.FactLignes IsNot Nothing) AndAlso (factureComplete.FactPied IsNot Nothing) Then
                Dim newCtrl As New CtrlFactureWpf

                If m_TypeFacture = FactureTypeEnum.Facture Then
                    newCtrl.TitreFormulaire = "Facture..."
                ElseIf m_TypeFacture = FactureTypeEnum.Avoir Then
                    newCtrl.TitreFormulaire = "Avoir..."
                ElseIf m_TypeFacture = FactureTypeEnum.Devis Then
                    newCtrl.TitreFormulaire = "Devis..."
                ElseIf m_TypeFacture = FactureTypeEnum.FactureAcompte Then
                    newCtrl.TitreFormulaire = "Facture d'acompte..."
                End If

                ' The copy takes the list's type whatever the source's type, and Id 0 below makes
                ' it a new document.
                newCtrl.TypeFacture = m_TypeFacture
                newCtrl.AppContext = Me.m_AppContext
                newCtrl.CurrentFacture2018 = New galrarix.soltetia.CoreStd.Facture2018
                newCtrl.EnteteFactureForDuplicateFacture = factureComplete.FactEntete
                newCtrl.EnteteFactureForDuplicateFacture.Id = 0
                newCtrl.EnteteFactureForDuplicateFacture.TypeFacture = m_TypeFacture

                ' --- On initialise le statut en fonction du type de facture qu'on duplique 
                If m_TypeFacture = FactureTypeEnum.Facture Then
                    newCtrl.EnteteFactureForDuplicateFacture.Statut = StatutFactureEnum.FactureBrouillon
                ElseIf m_TypeFacture = FactureTypeEnum.Devis Then
                    newCtrl.EnteteFactureForDuplicateFacture.Statut = StatutFactureEnum.Devis
                End If
                ' This chain sets the status of the copy for each of the four types; an avoir list
                ' gives AvoirBrouillon, an acompte list FactureAcompteBrouillon, and another type
                ' keeps the source status.
                If m_TypeFacture = FactureTypeEnum.Facture Then
                    newCtrl.EnteteFactureForDuplicateFacture.Statut = StatutFactureEnum.FactureBrouillon
                ElseIf m_TypeFacture = FactureTypeEnum.Avoir Then
                    newCtrl.EnteteFactureForDuplicateFacture.Statut = StatutFactureEnum.AvoirBrouillon
                ElseIf m_TypeFacture = FactureTypeEnum.Devis Then
                    newCtrl.EnteteFactureForDuplicateFacture.Statut = StatutFactureEnum.Devis
                ElseIf m_TypeFacture = FactureTypeEnum.FactureAcompte Then
                    newCtrl.EnteteFactureForDuplicateFacture.Statut = StatutFactureEnum.FactureAcompteBrouillon
                End If


                ' Source lines and footer are passed as loaded, then PerformLoad and ShowFacture
                ' run with the duplicate data in place.
                newCtrl.LstLigneFactureForDuplicateFacture = factureComplete.FactLignes
                newCtrl.PiedFactureForDuplicateFacture = factureComplete.FactPied
                newCtrl.PerformLoad()
                newCtrl.ShowFacture()

                Dim frm As New FrmContainerWpf(newCtrl, True)
                frm.MinimumSize = New System.Drawing.Size(1280, 850)
                Dim res = frm.ShowDialog

                ' Same refresh rule as Ajouter: reload clients and grid only on Cancel.
                If res = Windows.Forms.DialogResult.Cancel Then
                    m_Clients = m_svcClient.GetClientList

                    FullReloadGrille()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns a devis into a new facture whatever the list's type: the devis header, lines and
    ''' footer seed an editor fixed to FactureTypeEnum.Facture; nothing happens unless all three
    ''' parts load.
    ''' </summary>
    Private Sub TransfertDevisEnFacture(ByVal tmpFactEntete As FactEntete2018)

        Dim factureComplete As Facture2018 = m_helperFact2018.GetFactureCompleteByIdEntete(tmpFactEntete.Id)
        If (factureComplete IsNot Nothing) AndAlso (factureComplete.FactEntete IsNot Nothing) AndAlso (factureComplete.FactLignes IsNot Nothing) AndAlso (factureComplete.FactPied IsNot Nothing) Then
            Dim newCtrl As New CtrlFactureWpf

            newCtrl.TitreFormulaire = "Facture..."

            newCtrl.TypeFacture = FactureTypeEnum.Facture
            newCtrl.AppContext = Me.m_AppContext
            newCtrl.TypeFacture = FactureTypeEnum.Facture
            newCtrl.CurrentFacture2018 = New galrarix.soltetia.CoreStd.Facture2018

            ' --- on recopie l'entete de devis comme modele pour l'entete de facture 
            newCtrl.EnteteFactureFromDevis = factureComplete.FactEntete
            ' Id 0, type Facture and status FactureBrouillon make the copied header a new invoice. This
            ' method never writes the devis record back.
            newCtrl.EnteteFactureFromDevis.Id = 0
            newCtrl.EnteteFactureFromDevis.TypeFacture = FactureTypeEnum.Facture
            newCtrl.EnteteFactureFromDevis.Statut = StatutFactureEnum.FactureBrouillon

            newCtrl.LstLigneFactureFromDevis = factureComplete.FactLignes
            newCtrl.PiedFactureFromFromDevis = factureComplete.FactPied
            newCtrl.PerformLoad()
            newCtrl.ShowFacture()

            Dim frm As New FrmContainerWpf(newCtrl, True)
            frm.MinimumSize = New System.Drawing.Size(1280, 850)
            Dim res = frm.ShowDialog

            If res = Windows.Forms.DialogResult.Cancel Then
                m_Clients = m_svcClient.GetClientList

                FullReloadGrille()
            End If
        End If
    End Sub

    Private Sub btnChercher_Click(sender As Object, e As EventArgs) Handles btnChercher.Click
        ShowFactEntetesByFiltre()
    End Sub

    ''' <summary>
    ''' Runs one search: clears the filter, rebuilds it from the controls, then binds either the
    ''' filtered list or the full list.
    ''' </summary>
    Private Sub ShowFactEntetesByFiltre()

        ' Starting from a cleared filter means a value from an earlier search never survives into
        ' this one.
        ResetFiltre()

        If (m_Clients Is Nothing) OrElse (m_Clients.Count = 0) Then
            m_Clients = m_svcClient.GetClientList
        End If

        If (m_Agences Is Nothing) OrElse (m_Agences.Count = 0) Then
            m_Agences = m_svcAgence.GetAgenceList
        End If

        ' When the dates fail the check nothing is bound, and the grid keeps whatever list it had.
        If CheckValueFiltre() Then

            m_FiltreRecherche.DateDebutPeriode = DTP_PeriodeDebut.GetDateTime
            m_FiltreRecherche.DateFinPeriode = DTP_PeriodeFin.GetDateTime

            ' With ChkOnlyExerciceCourant checked the period is clamped to the current exercise: a
            ' start before the exercise start moves up to it and an end after the exercise end
            ' moves back to it; a period already inside is unchanged. Without a current exercise
            ' the checkbox has no effect.
            If ChkOnlyExerciceCourant.Checked Then
                If m_ExerciceCourant IsNot Nothing Then
                    If m_FiltreRecherche.DateDebutPeriode < m_ExerciceCourant.DateDebut Then
                        m_FiltreRecherche.DateDebutPeriode = m_ExerciceCourant.DateDebut
                    End If
                    If m_FiltreRecherche.DateFinPeriode > m_ExerciceCourant.DateFin Then
                        m_FiltreRecherche.DateFinPeriode = m_ExerciceCourant.DateFin
                    End If
                End If
            End If
            ' Empty text means no number restriction.
            If txtNumFacture.Text <> "" Then
                m_FiltreRecherche.NumFacture = txtNumFacture.Text
            End If

            ' Only a positive client id or type id restricts the search, so the all-clients entry
            ' leaves the client out.
            If CboClient1.SelectedClient IsNot Nothing AndAlso CboClient1.SelectedClient.idClient > 0 Then
                m_FiltreRecherche.IdClientFacturer = CboClient1.SelectedClient.idClient
            End If

            If CboFactureType1.SelectedFactureType IsNot Nothing AndAlso CboFactureType1.SelectedFactureType.Id > 0 Then
                m_FiltreRecherche.TypeFacture = CboFactureType1.SelectedFactureType.Id
            End If

            ' 30 rows when checked, 0 when not.
            If ChkOnlyDerniereFacture.Checked Then
                m_FiltreRecherche.NombreFactureMaxi = m_NbFactureMaxACharger
            Else
                m_FiltreRecherche.NombreFactureMaxi = 0
            End If

            If ChkOnlyNonSoldee.Checked Then
                m_FiltreRecherche.UniquementFactureNonSoldee = True
            Else
                m_FiltreRecherche.UniquementFactureNonSoldee = False
            End If

            ' --- On charge la liste 
            If (m_FiltreRecherche IsNot Nothing) AndAlso m_FiltreRecherche.HasRestriction Then
                ' HasRestriction chooses between the filtered query and the full list; either
                ' result is wrapped in a new SortableBindingList before it is bound.
                m_Factentetes = New SortableBindingList(Of FactEntete2018)(m_svcFact2018.GetFactEntete2018ListByFiltre(m_FiltreRecherche))
            Else
                m_Factentetes = New SortableBindingList(Of FactEntete2018)(m_svcFact2018.GetFactEntete2018List())
            End If

            DataGridView1.DataSource = m_Factentetes

        End If
    End Sub

    ''' <summary>
    ''' Combines validators with And; the date check is the only one, so the result equals
    ''' CheckDatesFiltre.
    ''' </summary>
    Private Function CheckValueFiltre() As Boolean

        Dim Valides As Boolean = True

        Valides = Valides And CheckDatesFiltre()

        Return Valides

    End Function

    ''' <summary>
    ''' Equal start and end dates pass; only a start after the end fails, with the error shown on
    ''' the end picker. This method never clears that error.
    ''' </summary>
    Public Function CheckDatesFiltre() As Boolean
        Dim OK As Boolean = True

        If DTP_PeriodeDebut.GetDateTime > DTP_PeriodeFin.GetDateTime Then
            ErrorProvider1.SetError(DTP_PeriodeFin, "La date de fin doit être supérieure à la date de début")
            OK = False
        End If
        Return OK
    End Function

    ''' <summary>
    ''' Delegates to PersoDateTools.GetLastDayOfThisMonth.
    ''' </summary>
    Private Function GetDernierJourMois(ByVal _annee As Integer, ByVal _mois As Integer) As DateTime
        Dim tools As New PersoDateTools
        Return tools.GetLastDayOfThisMonth(_annee, _mois)
    End Function

    ''' <summary>
    ''' Called at the start of each search.
    ''' </summary>
    Public Sub ResetFiltre()
        m_FiltreRecherche.ClearFiltre()
    End Sub

    ''' <summary>
    ''' Keeps m_FiltreRecherche in step with the combo between searches, which ExporterEnTete relies
    ''' on; a search rebuilds the filter from the controls anyway. Id 0 means no client restriction.
    ''' </summary>
    Private Sub CboClient1_ClientSelected(sender As Object, e As EventArgs) Handles CboClient1.ClientSelected
        If CboClient1.SelectedClient IsNot Nothing AndAlso CboClient1.SelectedClient.idClient > 0 Then
            m_FiltreRecherche.IdClientFacturer = CboClient1.SelectedClient.idClient
        Else
            m_FiltreRecherche.IdClientFacturer = 0
        End If
        ErrorProvider1.SetError(CboClient1, String.Empty)
    End Sub

    ''' <summary>
    ''' Same rule for the type: a positive id restricts, anything else stores 0.
    ''' </summary>
    Private Sub CboFactureType1_FactureTypeSelected(sender As Object, e As EventArgs) Handles CboFactureType1.FactureTypeSelected
        If CboFactureType1.SelectedFactureType IsNot Nothing AndAlso CboFactureType1.SelectedFactureType.Id > 0 Then
            m_FiltreRecherche.TypeFacture = CboFactureType1.SelectedFactureType.Id
        Else
            m_FiltreRecherche.TypeFacture = 0
        End If
        ErrorProvider1.SetError(CboFactureType1, String.Empty)
    End Sub

    ''' <summary>
    ''' The text box value goes into the filter as typed, including empty text.
    ''' </summary>
    Private Sub txtNumFacture_TextChanged(sender As Object, e As EventArgs) Handles txtNumFacture.TextChanged
        m_FiltreRecherche.NumFacture = txtNumFacture.Text
        ErrorProvider1.SetError(txtNumFacture, String.Empty)
    End Sub

    ''' <summary>
    ''' Captures each picker's value when it loads, so the filter holds dates before any search.
    ''' </summary>
    Private Sub DTP_PeriodeDebut_Load(sender As Object, e As EventArgs) Handles DTP_PeriodeDebut.Load
        m_FiltreRecherche.DateDebutPeriode = DTP_PeriodeDebut.GetDateTime
        ErrorProvider1.SetError(DTP_PeriodeDebut, String.Empty)
    End Sub

    Private Sub DTP_PeriodeFin_Load(sender As Object, e As EventArgs) Handles DTP_PeriodeFin.Load
        m_FiltreRecherche.DateFinPeriode = DTP_PeriodeFin.GetDateTime
        ErrorProvider1.SetError(DTP_PeriodeFin, String.Empty)
    End Sub

    ''' <summary>
    ''' Created by its initializer, so it exists before the constructor body and before any handler
    ''' writes into it.
    ''' </summary>
    Private m_FiltreRecherche As New FactEntete2018Filtre

#Region "Grid"
    Private colIdEntete As DataGridViewTextBoxColumn
    Private colNumFacture As DataGridViewTextBoxColumn
    Private colIdEvt As DataGridViewTextBoxColumn
    Private colClient As DataGridViewTextBoxColumn
    Private colStatut As DataGridViewTextBoxColumn
    Private colType As DataGridViewTextBoxColumn
    Private colAgence As DataGridViewTextBoxColumn
    Private colDateCreation As DataGridViewTextBoxColumn
    Private colDateEdition As DataGridViewTextBoxColumn
    Private colMontantTotal As DataGridViewTextBoxColumn
    Private colNetAPayer As DataGridViewTextBoxColumn
    Private colBalanceReglement As DataGridViewTextBoxColumn
    Private colReducTTC As DataGridViewTextBoxColumn

    ''' <summary>
    ''' An empty boundProperty leaves the column unbound, and its cells get their values from
    ''' CellValueNeeded; every column sizes to its cells' content and centres its text.
    ''' </summary>
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
        Dim col As New DataGridViewTextBoxColumn()
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

    Public Sub CreateColumns()

        colIdEntete = CreateColumn("colIdEntete", "Id", "Id")

        colNumFacture = CreateColumn("colNumFacture", "Num Facture", "NumFacture")
        colIdEvt = CreateColumn("colRefPiece", "N° Evt", "m_IdMasterEvt")
        ' Status, type, client, dates and amounts are unbound so that CellValueNeeded can format
        ' them.
        colStatut = CreateColumn("colStatut", "Staut", "")
        colType = CreateColumn("colType", "Type", "")
        colClient = CreateColumn("colClient", "Client", "")
        colAgence = CreateColumn("colAgence", "Agence", "")

        colDateCreation = CreateColumn("colDateCreation", "Date Création", "")
        colDateEdition = CreateColumn("colDateEdition", "Date Edition", "")

        colMontantTotal = CreateColumn("colMontantTotal", "Montant", "")
        colNetAPayer = CreateColumn("colNetAPayer", "Net à Payer", "")
        colBalanceReglement = CreateColumn("colBalanceReglement", "Restant à régler", "")
        colReducTTC = CreateColumn("colReducTTC", "Reduc sur ttc", "")

        ' The client column takes the remaining width, never narrower than 150 pixels.
        colClient.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colClient.MinimumWidth = 150

        ' The AddRange order is the display order of the grid's columns.
        DataGridView1.Columns.AddRange(colNumFacture, colType, colStatut, colClient, colDateCreation, colDateEdition, colMontantTotal, colReducTTC, colNetAPayer, colBalanceReglement)

    End Sub

    ''' <summary>
    ''' Public entry point for a search, used by FullReloadGrille.
    ''' </summary>
    Public Sub ShowFactEntetes()
        ShowFactEntetesByFiltre()
    End Sub

    ''' <summary>
    ''' Returns a header only when exactly one row is selected and it has a bound item; DirectCast
    ''' throws if that item is not a FactEntete2018, and the button handlers catch it.
    ''' </summary>
    Private Function GetSelectedFactEntete2018() As FactEntete2018
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim selectedRow As DataGridViewRow = DataGridView1.SelectedRows(0)
            If selectedRow.DataBoundItem IsNot Nothing Then
                Return DirectCast(selectedRow.DataBoundItem, FactEntete2018)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills each unbound column from the row's FactEntete2018; each block checks the column index
    ''' and the bound item type on its own. Any exception, such as a missing AppContext in the
    ''' amount blocks, is shown with ToString, once per cell asked for.
    ''' </summary>
    Private Sub DataGridView_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded


        Try

            ' ----------------------------------------------
            '  --- Affichage client 
            ' ----------------------------------------------
            If e.ColumnIndex = colClient.Index Then

                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is FactEntete2018 Then

                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)

                    ' Shows the client's Libelle from the cache, or the raw id when the cache is
                    ' Nothing or has no such client.
                    Dim idClient As Integer = DirectCast(row.DataBoundItem, FactEntete2018).IdClientFacturer
                    Dim client As Client = Nothing
                    If m_Clients IsNot Nothing Then
                        client = m_Clients.GetById(idClient)
                    End If
                    If client IsNot Nothing Then
                        e.Value = client.Libelle
                    Else
                        e.Value = idClient
                    End If
                End If
            End If

            ' ----------------------------------------------
            'Affichage Statut
            ' ----------------------------------------------
            If e.ColumnIndex = colStatut.Index Then
                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is FactEntete2018 Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim statut As Integer = DirectCast(row.DataBoundItem, FactEntete2018).Statut
                    ' A positive status is shown as its label from StatutFactureEnumTools; 0 or a
                    ' negative value is shown as the number itself.
                    If statut > 0 Then
                        e.Value = StatutFactureEnumTools.GetLibelle(CType(statut, StatutFactureEnum))
                    Else
                        e.Value = statut
                    End If
                End If
            End If

            ' ----------------------------------------------
            'Affichage type
            ' ----------------------------------------------
            If e.ColumnIndex = colType.Index Then
                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is FactEntete2018 Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim typeFacture As Integer = DirectCast(row.DataBoundItem, FactEntete2018).TypeFacture
                    ' Same rule for the type, with FactureTypeEnumTools giving the label.
                    If typeFacture > 0 Then
                        e.Value = FactureTypeEnumTools.GetLibelle(CType(typeFacture, FactureTypeEnum))
                    Else
                        e.Value = typeFacture
                    End If
                End If
            End If

            ' ----------------------------------------------
            '  --- Affichage montant total
            ' ---------------------------------------------- 
            If e.ColumnIndex = colMontantTotal.Index Then

                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is FactEntete2018 Then

                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim montantTotal As Decimal = DirectCast(row.DataBoundItem, FactEntete2018).MontantFacture
                    ' Both branches use the "0.00" format, so 12.5 is shown as 12.50 and 3.456 as
                    ' 3.46.
                    If m_AppContext.LimiteA2Decimal Then
                        e.Value = montantTotal.ToString("0.00")
                    Else
                        e.Value = montantTotal.ToString("0.00")
                    End If


                End If
            End If

            ' ----------------------------------------------
            '  --- Affichage reduc sur ttc
            ' ---------------------------------------------- 
            If e.ColumnIndex = colReducTTC.Index Then

                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is FactEntete2018 Then

                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim montantTotal As Decimal = DirectCast(row.DataBoundItem, FactEntete2018).ReducSurTTC
                    If m_AppContext.LimiteA2Decimal Then
                        e.Value = montantTotal.ToString("0.00")
                    Else
                        e.Value = montantTotal.ToString("0.00")
                    End If


                End If
            End If


            ' ----------------------------------------------
            '  --- Affichage Net a payer 
            ' ----------------------------------------------
            If e.ColumnIndex = colNetAPayer.Index Then

                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is FactEntete2018 Then

                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim netAPayer As Decimal = DirectCast(row.DataBoundItem, FactEntete2018).NetAPayer
                    If m_AppContext.LimiteA2Decimal Then
                        e.Value = netAPayer.ToString("0.00")
                    Else
                        e.Value = netAPayer.ToString("0.00")
                    End If

                End If
            End If

            ' ----------------------------------------------
            '  --- Affichage Restant a Régler 
            ' ----------------------------------------------
            If e.ColumnIndex = colBalanceReglement.Index Then

                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is FactEntete2018 Then

                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim restantARegler As Decimal = DirectCast(row.DataBoundItem, FactEntete2018).RestantARegler
                    If m_AppContext.LimiteA2Decimal Then
                        e.Value = restantARegler.ToString("0.00")
                    Else
                        e.Value = restantARegler.ToString("0.00")
                    End If

                End If
            End If

            ' ----------------------------------------------
            '  --- Affichage date création 
            ' ----------------------------------------------
            If e.ColumnIndex = colDateCreation.Index Then
                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is FactEntete2018 Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim dateCreation As Date? = DirectCast(row.DataBoundItem, FactEntete2018).DateCreation
                    ' Only the date part is shown, in the current culture's short format; a
                    ' missing date leaves the cell empty.
                    If dateCreation.HasValue Then
                        e.Value = dateCreation.Value.Date.ToShortDateString
                    Else
                        e.Value = ""
                    End If
                End If
            End If
            ' ----------------------------------------------
            '  --- Affichage date édition 
            ' ----------------------------------------------
            If e.ColumnIndex = colDateEdition.Index Then
                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is FactEntete2018 Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim dateEdition As Date? = DirectCast(row.DataBoundItem, FactEntete2018).DateEdition
                    If dateEdition.HasValue Then
                        e.Value = dateEdition.Value.Date.ToShortDateString
                    Else
                        e.Value = ""
                    End If

                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub DataGridView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            ' Double-click opens the editor in every list except the acompte list, with the wait
            ' cursor shown while Modifier runs.
            If Me.m_TypeFacture <> FactureTypeEnum.FactureAcompte Then

                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                Dim tmpFactEntete As FactEntete2018 = GetSelectedFactEntete2018()
                If tmpFactEntete IsNot Nothing Then
                    Modifier(tmpFactEntete)
                End If

                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView1.SelectionChanged
        ' Edit and delete are enabled only for exactly one selected row, the same rule
        ' GetSelectedFactEntete2018 applies.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

#End Region

#Region "IContainable"
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        ' Always True: the container is never blocked on OK.
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        ' Always True: closing is never vetoed.
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new ContainableProperties is built on each read, with the close button shown and
            ' the title taken from TitreFormulaire.
            Dim p As New ContainableProperties()
            p.AffichageBoutonFermer = True
            p.Title = Me.m_TitreFormulaire
            Return p
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get

            Return myEvents
        End Get
    End Property

#End Region

#Region "EnteteFacture"

    ''' <summary>
    ''' Adds up Montant over the payments filtered by this header's id, using the function name as
    ''' the accumulator; 0 for a Nothing header, an Id of 0 or less, or no payments. Payments of 70
    ''' and 50 give 120.
    ''' </summary>
    Private Function GetReglementDejaVerser(ByVal _fe As FactEntete2018) As Decimal
        GetReglementDejaVerser = 0
        If _fe IsNot Nothing Then
            If _fe.Id > 0 Then

                Dim filtre As New ReglementFiltre
                filtre.IdFactEntete = _fe.Id

                Dim lstReglements As ReglementList = m_svcFact2018.GetReglementListByFiltre(filtre)

                If lstReglements IsNot Nothing AndAlso lstReglements.Count > 0 Then
                    For Each reglement As Reglement In lstReglements

                        GetReglementDejaVerser += reglement.Montant

                    Next

                End If
            End If
        End If
        Return GetReglementDejaVerser
    End Function

    ' =========================================================
    '  Export 
    ' ---------------------------------------------------------
    Private Sub ExporterEnTete()

        ' Without a filter, or with one that has no restriction, the field is replaced by a new
        ' empty filter, and later handler writes go into that new instance; otherwise the current
        ' filter is exported as is.
        If (m_FiltreRecherche Is Nothing) OrElse (Not m_FiltreRecherche.HasRestriction) Then
            m_FiltreRecherche = New FactEntete2018Filtre
        End If

        Dim messageErreurExport As New Text.StringBuilder

        ' The helper builds the report from the filter and is given messageErreurExport.
        Dim rapport As RapportData = m_helperFact2018.PrepareRapportExportFactEntete(m_FiltreRecherche, messageErreurExport)

        ' The title follows the list's type and stays empty for any other type.
        rapport.Titre = ""
        If m_TypeFacture = FactureTypeEnum.Facture Then
            rapport.Titre = "Export Factures..."
        ElseIf m_TypeFacture = FactureTypeEnum.Avoir Then
            rapport.Titre = "Export Avoirs..."
        ElseIf m_TypeFacture = FactureTypeEnum.Devis Then
            rapport.Titre = "Export Devis..."
        ElseIf m_TypeFacture = FactureTypeEnum.FactureAcompte Then
            rapport.Titre = "Export Facture d'acompte..."
        End If

        ' The report period comes from the filter's start and end dates.
        rapport.PeriodeDebutRapport = m_FiltreRecherche.DateDebutPeriode.Value
        rapport.PeriodeFinRapport = m_FiltreRecherche.DateFinPeriode.Value

        AfficheRapportExport(rapport)


    End Sub


    Private Sub AfficheRapportExport(ByVal rdata As RapportData)

        Dim frmRdata As New FrmRapportContainer
        ' Export window 1000 pixels wide and 50 pixels shorter than the working area, shown
        ' modeless before the report is loaded into it.
        frmRdata.Width = 1000
        frmRdata.Height = Screen.PrimaryScreen.WorkingArea.Height - 50
        frmRdata.StartPosition = FormStartPosition.CenterScreen
        frmRdata.Text = rdata.Titre
        frmRdata.Show()

        frmRdata.AfficheRapport(rdata)


    End Sub

#End Region
End Class
