' A user control that lists accounting entries in a grid, filtered by a date period and an
' optional piece reference, and adds, edits or deletes them through a child editor shown in a
' modal FrmContainer dialog. The constructor loads the journal list once and builds the grid
' columns, and Performload sets the default period. Each search wraps the service result in a
' SortableBindingList kept in m_EcritureComptables, which Ajouter and Supprimer change in place so
' the grid follows without a new search. Debit, credit and journal cells are computed in
' CellValueNeeded, and the export button opens a report window built from its own filter.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports System.ComponentModel
Imports galrarix.soltetia.Printing
Imports System.Text

Public Class CtrlEcritureComptables
    Implements IContainable
    '
    Private myEvents As ContainableEvents = New ContainableEvents
    '
    Private m_EcritureComptables As BindingList(Of EcritureComptable)
    ''' <summary>
    ''' Loaded once in the constructor and used only to turn IdJournal into a journal code, so
    ''' journals created later show up only in a new instance of this control.
    ''' </summary>
    Private m_Journals As JournalComptableList
    ''' <summary>
    ''' Its AppContext is set again by the AppContext property, because in the constructor
    ''' AppContext has not been assigned yet.
    ''' </summary>
    Private m_helperFact2018 As Facture2018Helper = New Facture2018Helper
    Private m_svcFact2018 As IServiceFacture2018
    '
    Private m_TitreFormulaire As String
    Private m_AppContext As ParametrageGeneral
    ''' <summary>
    ''' Reused by every search; ResetFiltre clears it first so a reference from an earlier search
    ''' does not stay in the filter.
    ''' </summary>
    Dim m_FiltreRecherche As EcritureComptableFiltre = New EcritureComptableFiltre
    '
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        '
        m_helperFact2018.AppContext = AppContext
        '
        m_svcFact2018 = ServiceFactory.CreateServiceFacture2018
        ' Fetched once here rather than per cell, since CellValueNeeded may run for every visible
        ' row on each repaint.
        m_Journals = m_svcFact2018.GetJournalComptableList
        '
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' AutoGenerateColumns is False, so only the columns built here appear in the grid.
        CreateColumns()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(ByVal value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
            ' Keeps the helper in step with this control, since the helper does the deletes and
            ' the report export.
            m_helperFact2018.AppContext = AppContext
        End Set
    End Property

    Public Sub Performload()
        DTP_PeriodeDebut.DTP_DateWidth = 70
        DTP_PeriodeFin.DTP_DateWidth = 70
        DTP_PeriodeDebut.ModeDateSeule = True
        DTP_PeriodeFin.ModeDateSeule = True
        '
        DTP_PeriodeDebut.SetDateTime(New Date(Date.Now.Year, 1, 1))
        ' End of the current month: the last day, plus one day, minus one second, which gives
        ' 23:59:59 of that last day if the tools return it at midnight.
        DTP_PeriodeFin.SetDateTime(GetDernierJourMois(Date.Now.Year, Date.Now.Month).AddDays(1).AddSeconds(-1))
        '
        DTP_PeriodeDebut.InitialiseFormat()
        DTP_PeriodeFin.InitialiseFormat()
    End Sub
    '
    Private Sub btnChercher_Click(sender As Object, e As EventArgs) Handles btnChercher.Click
        ShowEcritureByFiltre()
    End Sub
    '
    Private Sub ShowEcritureByFiltre()
        ' The filter is cleared before it is refilled from the inputs.
        ResetFiltre()
        '
        If CheckValueFiltre() = True Then
            ' The end date is cut to its day and pushed to the last second, so an end picker at
            ' any time of day D still includes every entry of D up to 23:59:59.
            m_FiltreRecherche.DateDebutPeriode = DTP_PeriodeDebut.GetDateTime().Date
            m_FiltreRecherche.DateFinPeriode = DTP_PeriodeFin.GetDateTime().Date.AddDays(1).AddSeconds(-1)

            ' With an empty box, no reference is set and the search uses only the period.
            If txtNumFacture.Text <> "" Then
                m_FiltreRecherche.ReferencePiece = txtNumFacture.Text
            End If
            '
            If m_FiltreRecherche IsNot Nothing AndAlso m_FiltreRecherche.HasRestriction Then
                m_EcritureComptables = New SortableBindingList(Of EcritureComptable)(m_svcFact2018.GetEcritureComptableListByFiltre(m_FiltreRecherche))
            Else
                m_EcritureComptables = New SortableBindingList(Of EcritureComptable)(m_svcFact2018.GetEcritureComptableList)
            End If
            ' Every search builds a new list and rebinds it; before the first search
            ' m_EcritureComptables is Nothing, which Ajouter checks.
            DataGridView1.DataSource = m_EcritureComptables
        End If
    End Sub
    '
    Private Function CheckValueFiltre() As Boolean
        ' Checks are combined with And so any one failing check blocks the search; only the date
        ' check exists now.
        Dim myReturn As Boolean = True
        '
        myReturn = myReturn And CheckDatesFiltre()
        '
        Return myReturn
    End Function

    Public Function CheckDatesFiltre() As Boolean
        Dim myReturn As Boolean = True
        '
        ErrorProvider1.SetError(DTP_PeriodeFin, "")
        ' Full date-times are compared, and an equal start and end passes.
        If DTP_PeriodeDebut.GetDateTime > DTP_PeriodeFin.GetDateTime Then
            ErrorProvider1.SetError(DTP_PeriodeFin, "La date de fin doit être supérieure à la date de début")
            myReturn = False
        End If

        Return myReturn
    End Function
    '
    Private Function GetDernierJourMois(ByVal _annee As Integer, ByVal _mois As Integer) As Date
        Dim tools As PersoDateTools = New PersoDateTools()
        '
        Return tools.GetLastDayOfThisMonth(_annee, _mois)
    End Function
    '
    Public Sub ResetFiltre()
        m_FiltreRecherche.CleaFiltre()
    End Sub
    '
    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        ' Errors from the editor or the service are shown to the user instead of leaving the click
        ' handler.
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try
            ' Nothing is returned unless exactly one row is selected, so the button then does
            ' nothing.
            Dim mySelectedEcritureComptable As EcritureComptable = GetSelectedEcritureComptable()
            If mySelectedEcritureComptable IsNot Nothing Then Modifier(mySelectedEcritureComptable)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim mySelectedEcritureComptable As EcritureComptable = GetSelectedEcritureComptable()
            If mySelectedEcritureComptable IsNot Nothing Then Supprimer(mySelectedEcritureComptable)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a blank editor in a modal dialog; on OK the entry is read back, inserted, and added to
    ''' the shown list.
    ''' </summary>
    Public Sub Ajouter()
        Dim ctrl As CtrlEcritureComptable = New CtrlEcritureComptable
        ctrl.AppContext = Me.AppContext
        ctrl.PerformLoad()
        '
        Using win As FrmContainer = New FrmContainer(ctrl)
        If win.ShowDialog = DialogResult.OK Then
            ' Called before reading CurrentEcritureComptable, which is then saved.
            ctrl.updateEcritureComptable()
            Dim tmpEcritureComptable As EcritureComptable = ctrl.CurrentEcritureComptable
            '
            ' The Id is the one the insert gave the new row, so later updates and deletes of this
            ' row use the stored Id.
            tmpEcritureComptable.Id = m_svcFact2018.InsertEcritureComptable(tmpEcritureComptable)
            ' Before any search there is no bound list, so the new entry is saved but only appears
            ' after the next search.
            If m_EcritureComptables IsNot Nothing Then
                m_EcritureComptables.Add(tmpEcritureComptable)
            End If
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Edits the entry taken from the grid row; on OK the entry the editor returns is sent to the
    ''' service as an update.
    ''' </summary>
    Public Sub Modifier(ByVal tmpEcritureComptable As EcritureComptable)
        Dim ctrl As CtrlEcritureComptable = New CtrlEcritureComptable
        ctrl.AppContext = Me.AppContext
        ctrl.PerformLoad()
        ctrl.CurrentEcritureComptable = tmpEcritureComptable
        ctrl.ShowEcritureComptable()
        '
        ctrl.Properties.AffichageBoutonFermer = True
        '
        Using win As FrmContainer = New FrmContainer(ctrl)
        If win.ShowDialog = DialogResult.OK Then
            ctrl.updateEcritureComptable()
            tmpEcritureComptable = ctrl.CurrentEcritureComptable
            '
            m_svcFact2018.UpdateEcritureComptable(tmpEcritureComptable)
            ' Repaints the grid so the computed debit, credit and journal cells are asked for
            ' again.
            DataGridView1.Refresh()
        End If
        End Using
    End Sub

    Public Sub Supprimer(ByVal tmpEcritureComptable As EcritureComptable)
        If tmpEcritureComptable IsNot Nothing Then
            Dim InfoMessage As String = String.Format("Confirmez-vous la suppression de l'écriture sélectionné ({0})? ", tmpEcritureComptable.Id)
            ' No is the default button, so pressing Enter does not delete.
            Dim Result As DialogResult = MessageBox.Show(InfoMessage, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If Result = DialogResult.Yes Then
                Try
                    ' The row leaves the bound list before the delete runs; an error from either
                    ' step is shown in a message box.
                    m_EcritureComptables.Remove(tmpEcritureComptable)
                    m_helperFact2018.DeleteEcriture(tmpEcritureComptable.Id)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub

#Region "Creation Colonnes DataGridView"

    Private colNumEcriture As DataGridViewTextBoxColumn
    Private colRefPiece As DataGridViewTextBoxColumn
    Private colLibelle As DataGridViewTextBoxColumn
    Private colDebit As DataGridViewTextBoxColumn
    Private colCredit As DataGridViewTextBoxColumn
    Private colDateEcriture As DataGridViewTextBoxColumn
    Private colIdJournal As DataGridViewTextBoxColumn
    Private colCodeComptable As DataGridViewTextBoxColumn
    Private colIdClient As DataGridViewTextBoxColumn
    Private colCodeJournal As DataGridViewTextBoxColumn
    Private colIdEcritureComptable As DataGridViewTextBoxColumn
    '
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
        Dim column As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
        column.Name = name
        column.DataPropertyName = boundProperty
        column.HeaderText = headerText
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        '
        Return column
    End Function

    Public Sub CreateColumns()
        colIdEcritureComptable = CreateColumn("colIdEcritureComptable", "Id", "Id")
        colNumEcriture = CreateColumn("colNumEcriture", "Num Ecriture", "NumEcriture")
        colRefPiece = CreateColumn("colRefPiece", "Reference Pièce", "ReferencePiece")
        colLibelle = CreateColumn("colLibelle", "Libelle", "LibelleOperation")
        ' Debit and credit have no bound property because they are formatted with two decimals in
        ' CellValueNeeded.
        colDebit = CreateColumn("colDebit", "Débit", "")
        colCredit = CreateColumn("colCredit", "Crédit", "")
        colDateEcriture = CreateColumn("colDateEcriture", "Date", "DateEcriture")
        colIdJournal = CreateColumn("colIdJournal", "Journal", "")
        colCodeComptable = CreateColumn("colCodeComptable", "Code comptable", "CodeComptable")
        colIdClient = CreateColumn("colIdClient", "n° Client", "IdClient")
        colCodeJournal = CreateColumn("colCodeJournal", "Code journal", "CodeJournal")
        'Spécifique pour colonne libellé
        colLibelle.MinimumWidth = 200
        ' Fill makes the label take the width left over by the other columns, never less than 200
        ' pixels.
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        '
        '
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colNumEcriture, colLibelle, colRefPiece, colCodeComptable, colDebit, colCredit, colCodeJournal, colIdClient})
    End Sub
#End Region
    Public Sub ShowEcritureComptables()
        ShowEcritureByFiltre()
    End Sub
    '
    Private Function GetSelectedEcritureComptable() As EcritureComptable
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim mySelectedRow As DataGridViewRow = DataGridView1.SelectedRows(0)
            ' The placeholder row for new entries has no bound item.
            If mySelectedRow.DataBoundItem IsNot Nothing Then
                Return DirectCast(mySelectedRow.DataBoundItem, EcritureComptable)
            End If
        End If
        '
        Return Nothing
    End Function
    '
    Private Sub DataGridView_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded
        Try
            If e.ColumnIndex = colIdJournal.Index Then
                If TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is EcritureComptable Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim myIdJournal As Integer = DirectCast(row.DataBoundItem, EcritureComptable).IdJournal
                    '
                    Dim myJournal As JournalComptable = m_Journals.GetById(myIdJournal)
                    If myJournal IsNot Nothing Then
                        e.Value = myJournal.CodeJournal
                    Else
                        e.Value = myIdJournal
                    End If
                End If
            End If
            '
            If e.ColumnIndex = colDebit.Index Then
                If TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is EcritureComptable Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim mydebit As Decimal = DirectCast(row.DataBoundItem, EcritureComptable).Debit
                    ' Two decimals in the current culture, so 12.5 shows as 12.50 with the
                    ' culture's decimal separator.
                    e.Value = mydebit.ToString("0.00")
                End If
            End If
            '
            If e.ColumnIndex = colCredit.Index Then
                If TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is EcritureComptable Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim myCredit As Decimal = DirectCast(row.DataBoundItem, EcritureComptable).Credit
                    e.Value = myCredit.ToString("0.00")
                End If
            End If
        Catch ex As Exception
            ' ToString shows the exception type and stack trace, not just the message.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Always True, so the hosting container accepts OK and closing without any check here.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object on each read, so changes made to a returned instance are not kept; the
            ' close button is always on and the title is TitreFormulaire.
            Dim tmppProperties As ContainableProperties = New ContainableProperties
            tmppProperties.AffichageBoutonFermer = True
            tmppProperties.Title = m_TitreFormulaire
            '
            Return tmppProperties
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' Builds its own filter from the current inputs, not m_FiltreRecherche, and does not check the
    ''' date order first.
    ''' </summary>
    Private Sub btnExportViewer_Click(sender As Object, e As EventArgs) Handles btnExportViewer.Click
        Dim myError As StringBuilder = New StringBuilder()
        '
        'Construction du filtre 
        Dim tmpFiltre As EcritureComptableFiltre = New EcritureComptableFiltre()
        tmpFiltre.DateDebutPeriode = DTP_PeriodeDebut.GetDateTime().Date
        tmpFiltre.DateFinPeriode = DTP_PeriodeFin.GetDateTime().Date.AddDays(1).AddSeconds(-1)

        If txtNumFacture.Text <> "" Then
            tmpFiltre.ReferencePiece = txtNumFacture.Text
        End If

        Dim tmpRapportData As RapportData = m_helperFact2018.PrepareRapportExportEcriture(tmpFiltre, myError)
        ' 
        tmpRapportData.Titre = "Ecritures comptables"
        ' Both dates were set just above, so Value is present.
        tmpRapportData.PeriodeDebutRapport = tmpFiltre.DateDebutPeriode.Value
        tmpRapportData.PeriodeFinRapport = tmpFiltre.DateFinPeriode.Value
        '
        AfficheRapport(tmpRapportData)
    End Sub

    Private Sub AfficheRapport(ByVal rdata As RapportData)
        Dim frmRapport As FrmRapportContainer = New FrmRapportContainer
        frmRapport.Width = 1000
        ' The report window is 1000 pixels wide and 50 pixels shorter than the primary screen's
        ' working area.
        frmRapport.Height = Screen.PrimaryScreen.WorkingArea.Height - 50
        frmRapport.StartPosition = FormStartPosition.CenterScreen
        frmRapport.Text = rdata.Titre
        ' Show is modeless, so the window appears before the report is loaded and the user can
        ' keep using this control.
        frmRapport.Show()
        frmRapport.AfficheRapport(rdata)
    End Sub
End Class
