Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

''' <summary>
''' Lists the accounting journals in a grid. Each add, edit or delete is saved at once through the
''' invoicing service.
''' </summary>
Public Class CtrlJournalComptables
	Implements IContainable

#Region " Constructeurs "
	Public Sub New()
		' Cet appel est requis par le concepteur.
		InitializeComponent()

		' Initialiser le service Facture2018
		m_svcFact2018 = ServiceFactory.CreateServiceFacture2018()

		' Ajoutez toute initialisation après l'appel InitializeComponent().
		DataGridView1.AutoGenerateColumns = False
		' Without this, the header colours from the designer are replaced by the system visual
		' style.
		DataGridView1.EnableHeadersVisualStyles = False
		' Rows alternate between Bisque and Beige.
		DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
		DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
		' Colonnes du DataGridView
		Me.CreateColumns()
	End Sub
#End Region

#Region "Variables Membres"
	' Service metier
	Private m_svcFact2018 As IServiceFacture2018
	Private m_helperFact2018 As New Facture2018Helper
	' La liste des journaux
	Private m_JournalComptables As BindingList(Of JournalComptable)

	' le titre du formulaire (container)
	Private m_TitreFormulaire As String
#End Region

	Private myEvents As New ContainableEvents

#Region "Propriétés"
	Public Property TitreFormulaire() As String
		Get
			Return m_TitreFormulaire
		End Get
		Set(ByVal Value As String)
			m_TitreFormulaire = Value
		End Set
	End Property

	Public Property AppContext As ParametrageGeneral
		Set(value As ParametrageGeneral)
			m_AppContext = value
			' The helper used for the deletion check gets the same context, so set this before
			' Supprimer is used.
			m_helperFact2018.AppContext = m_AppContext
		End Set
		Get
			Return m_AppContext
		End Get
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private m_AppContext As ParametrageGeneral
#End Region

#Region "Handle Events"
	Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
		Try
			Ajouter()
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
		Try
			Dim tmpJournalComptable As JournalComptable = GetSelectedJournalComptable()
			If Not tmpJournalComptable Is Nothing Then
				Modifier(tmpJournalComptable)
			End If
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
		Try
			Dim tmpJournalComptable As JournalComptable = GetSelectedJournalComptable()
			If Not tmpJournalComptable Is Nothing Then
				Supprimer(tmpJournalComptable)
			End If
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub


#End Region

#Region "Methodes Privees (Actions)"

	Public Sub Ajouter()

		' creation d'un controle CtrlJournalComptable à la volée
		Dim ctrlEditJournalComptable As New CtrlJournalComptable()
		' lancer la mise à jour du contrôle avec les valeurs initiales
		ctrlEditJournalComptable.PerformLoad()

		' l'editer ds un formulaire modal
		Using frmJournalComptable As New FrmContainer(ctrlEditJournalComptable)
		' Any result other than OK counts as cancelled, and nothing is saved.
		Dim res As DialogResult = frmJournalComptable.ShowDialog
		' Traiter le resultat
		If (res = Windows.Forms.DialogResult.OK) Then

			'Recupérer les valeurs du contrôle
			ctrlEditJournalComptable.updateJournalComptable()

			'Enregistrer le nouveau journal
			Dim tmpJournalComptable As JournalComptable = ctrlEditJournalComptable.CurrentJournalComptable

			' Enregistrer dans la BDD
			' The new Id is the one the insert gave the new journal.
			tmpJournalComptable.Id = m_svcFact2018.InsertJournalComptable(tmpJournalComptable)

			'Ajouter le nouveau journal à la liste => auto-refresh de la datagrid
			m_JournalComptables.Add(tmpJournalComptable)
		End If
		End Using

		'Else annulé
	End Sub

	''' <summary>
	''' DataGridView1.Refresh only repaints. Unlike Ajouter and Supprimer, no list change is raised
	''' here.
	''' </summary>
	Public Sub Modifier(tmpJournalComptable As JournalComptable)

		' creation d'un controle CtrlJournalComptable à la volée
		Dim ctrlEditJournalComptable As New CtrlJournalComptable()
		' lancer la mise à jour du contrôle avec les valeurs initiales
		ctrlEditJournalComptable.PerformLoad()
		' lancer la mise à jour du contrôle avec les valeurs du journal à modifier
		ctrlEditJournalComptable.CurrentJournalComptable = tmpJournalComptable
		ctrlEditJournalComptable.ShowJournalComptable()

		' l'editer ds un formulaire modal
		Using frmJournalComptable As New FrmContainer(ctrlEditJournalComptable)
		Dim res As DialogResult = frmJournalComptable.ShowDialog
		' Traiter le resultat
		If (res = Windows.Forms.DialogResult.OK) Then

			'Recupérer les valeurs du contrôle
			ctrlEditJournalComptable.updateJournalComptable()

			'Enregistrer le journal modifié
			tmpJournalComptable = ctrlEditJournalComptable.CurrentJournalComptable
			' enregistrer dans la BDD
			Try
				m_svcFact2018.UpdateJournalComptable(tmpJournalComptable)
			Catch
				' The bound item already holds the dialog values; reload so the grid matches the store.
				ShowJournalComptables()
				Throw
			End Try

			' refresh de la datagrid
			DataGridView1.Refresh()

		End If
		End Using


	End Sub
	Public Sub Supprimer(tmpJournalComptable As JournalComptable)

		If Not tmpJournalComptable Is Nothing Then

			' demande de confirmation de suppression
			Dim msg As String = String.Format("Confirmez-vous la suppression du journal sélectionné ({0})?", tmpJournalComptable.CodeJournal)
			' Button2 (No) is the default, so pressing Enter does not delete.
			If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
				Try
					' La suppression est elle possible ?
					Dim errMsg As New Text.StringBuilder()
					' The helper writes its reasons into errMsg. Only when it allows deletion is
					' the journal removed, first in the database and then from the bound list.
					If Not m_helperFact2018.CheckIfSuppressionJournalComptablePossible(tmpJournalComptable, errMsg) Then
						' Suppression interdite
						Dim msgInterdit As String = "Suppression impossible ou interdite: " & Environment.NewLine
						' A blank line separates the heading from the reasons. With no reasons,
						' only the heading is shown.
						If errMsg.Length > 0 Then
							msgInterdit += Environment.NewLine
							msgInterdit += errMsg.ToString
						End If
						MessageBox.Show(msgInterdit, "Suppression impossible", MessageBoxButtons.OK, MessageBoxIcon.Error)
					Else
						' Suppression possible
						' enregistrer dans la BDD
						m_helperFact2018.DeleteJournal(tmpJournalComptable.Id)

						' le supprimer de la liste => auto-refresh de la datagrid
						m_JournalComptables.Remove(tmpJournalComptable)
					End If
				Catch ex As Exception
					MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
				End Try
			End If
		End If
	End Sub
#End Region

#Region "Créer la datagrid"
	''' <summary>
	''' boundProperty must match a JournalComptable property name, because AutoGenerateColumns is
	''' off.
	''' </summary>
	Public Function CreateColumn(name As String, headerText As String, boundProperty As String) As DataGridViewTextBoxColumn
		Dim column As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
		column.Name = name
		column.DataPropertyName = boundProperty
		column.HeaderText = headerText
		column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
		column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
		Return column
	End Function

	Private colIdJournalComptable As DataGridViewTextBoxColumn  ' Id
	Private colLibelle As DataGridViewTextBoxColumn  ' Libelle
	Private colCodeJournal As DataGridViewTextBoxColumn  ' CodeJournal
	Public Sub CreateColumns()

		' creer les colonnes de la datagrid
		colIdJournalComptable = CreateColumn("colIdJournalComptable", "n°", "Id")
		colLibelle = CreateColumn("colLibelle", "Libelle", "Libelle")
		colCodeJournal = CreateColumn("colCodeJournal", "Code", "CodeJournal")

		' utilisation de l'espace
		colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

		' ajouter les colonnes à la datagrid
		DataGridView1.Columns.AddRange(New DataGridViewColumn() {colIdJournalComptable, colLibelle, colCodeJournal})
	End Sub

#End Region

#Region "Methodes publiques d'affichage"
	Public Sub ShowJournalComptables()
		' m_JournalComptables est une SortableBindingList(Of JournalComptable) liée à la datagrid
		m_JournalComptables = New SortableBindingList(Of JournalComptable)(m_svcFact2018.GetJournalComptableList)
		' Binding to a new list replaces the previous one. Later Add and Remove calls on it update
		' the grid without a reload.
		DataGridView1.DataSource = m_JournalComptables
	End Sub

#End Region

#Region "Methodes Privees"
	Private Function GetSelectedJournalComptable() As JournalComptable
		' Returns Nothing unless exactly one row is selected, matching the button states set in
		' SelectionChanged.
		If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
			Dim selectedRow As DataGridViewRow = DataGridView1.SelectedRows.Item(0)
			' DataBoundItem is Nothing while the grid has no data source.
			If Not selectedRow.DataBoundItem Is Nothing Then
				Return CType(selectedRow.DataBoundItem, JournalComptable)
			End If
		End If
		Return Nothing
	End Function
#End Region

#Region "Events for DetailChanged"
	''' <summary>
	''' Double-click does the same as the Modifier button, and only when a single row is selected.
	''' </summary>
	Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
		Try
			Cursor.Current = Cursors.WaitCursor
			Dim tmpJournalComptable As JournalComptable = GetSelectedJournalComptable()
			If Not tmpJournalComptable Is Nothing Then
				Modifier(tmpJournalComptable)
			End If
			Cursor.Current = Cursors.Default
		Catch dispEx As Exception
			MessageBox.Show(dispEx.ToString())
		End Try
	End Sub

	Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
		If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
			Me.btnModifier.Enabled = True
			Me.btnSupprimer.Enabled = True
		Else
			Me.btnModifier.Enabled = False
			Me.btnSupprimer.Enabled = False
		End If
	End Sub
#End Region

#Region "Implementation IContainable"
	''' <summary>
	''' Returns True because each action is already saved when it runs.
	''' </summary>
	Public Function PerformOK() As Boolean Implements IContainable.PerformOK
		'Il n'y a rien à enregistrer
		Return True
	End Function

	Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
		'sortie normale du système
		Return True
	End Function

	''' <summary>
	''' A new object is built on each read, so the title is the one set at that moment.
	''' </summary>
	Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
		Get
			Dim containableProps As New ContainableProperties()
			containableProps.AffichageBoutonFermer = True
			containableProps.Title = m_TitreFormulaire
			Return containableProps
		End Get
	End Property

	Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
		Get
			Return myEvents
		End Get
	End Property


#End Region
End Class
