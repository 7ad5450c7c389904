' Lists payment modes in a grid where the user can add, edit and delete them, each edit going
' through a CtrlModeReglement shown in a modal FrmContainer. ShowModeReglements fills the shared
' binding list and the account and journal lookup lists. Ajouter and Supprimer change that list,
' and CellValueNeeded reads the lookups, so ShowModeReglements has to run first. Inserts and
' updates go through the Facture2018 service, while the deletion check and the delete go through
' the helper. The button and double-click handlers act on the single selected row and turn any
' exception into a message box.
Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports System.Text
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlModeReglements
    Implements IContainable

    ''' <summary>
    ''' Grid data source, replaced on each ShowModeReglements call; items are added or removed here
    ''' only after the matching store call returns, so the grid follows the store.
    ''' </summary>
    Private m_ModeReglements As BindingList(Of ModeReglement)

    ''' <summary>
    ''' Lookups used only to turn the ids of each row into codes for the two unbound columns; they
    ''' are reloaded together with the rows.
    ''' </summary>
    Private m_CompteComptables As CompteComptableList
    Private m_Journals As JournalComptableList


    ''' <summary>
    ''' Used by Supprimer for the deletion check and the delete; it receives the context through the
    ''' AppContext setter.
    ''' </summary>
    Private m_helperFact2018 As New Facture2018Helper
    Private m_svcFact2018 As IServiceFacture2018

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_svcFact2018 = ServiceFactory.CreateServiceFacture2018()

        ' Without this the grid would add a column for each public property of ModeReglement next
        ' to the ones built by CreateColumns.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        CreateColumns()

    End Sub

#Region " Propriétés "

    Private m_TitreFormulaire As String
    Public Property TitreFormulaire() As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(ByVal value As String)
            ' Only read when Properties builds the container title.
            m_TitreFormulaire = value
        End Set
    End Property

    Private myEvents As New ContainableEvents

    Public Property AppContext As CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As CoreStd.ParametrageGeneral)
            m_AppContext = value
            ' Passes the same context to the helper, so it must be set before Supprimer relies on
            ' the helper.
            m_helperFact2018.AppContext = m_AppContext
        End Set
    End Property


#End Region


#Region "  Boutons   "
    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try
            ' Nothing comes back unless exactly one row is selected, so with zero or several rows
            ' the click does nothing.
            Dim tmpModeReglement As ModeReglement = GetSelectedModeReglement()
            If tmpModeReglement IsNot Nothing Then
                Modifier(tmpModeReglement)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmpModeReglement As ModeReglement = GetSelectedModeReglement()
            If tmpModeReglement IsNot Nothing Then
                Supprimer(tmpModeReglement)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    Public Sub Ajouter()

        Dim ctrlModeReglement As New CtrlModeReglement
        ' updateModeReglement runs before CurrentModeReglement is read, and only when the dialog
        ' closes with OK; Cancel leaves both the list and the store unchanged.
        ctrlModeReglement.PerformLoad()
        Using dlg As New FrmContainer(ctrlModeReglement)
        Dim result As DialogResult = dlg.ShowDialog()
        If (result = Windows.Forms.DialogResult.OK) Then

            Dim tmpModeReglement As ModeReglement
            ctrlModeReglement.updateModeReglement()
            tmpModeReglement = ctrlModeReglement.CurrentModeReglement

            ' The new id is the one InsertModeReglement gave the row; it is set before the object
            ' is added to the list.
            tmpModeReglement.Id = CShort(m_svcFact2018.InsertModeReglement(tmpModeReglement))
            ' Adding to the binding list shows the new row without a reload; if the insert or the
            ' CShort conversion threw (an id of 40000 is outside Short), this line is not reached.
            m_ModeReglements.Add(tmpModeReglement)

        End If
        End Using

    End Sub

    Public Sub Modifier(tmpModeReglement As ModeReglement)

        Dim ctrlModeReglement As New CtrlModeReglement
        ctrlModeReglement.PerformLoad()
        ' The dialog gets the grid's own item, not a copy made here, so its edits land on the
        ' bound object.
        ctrlModeReglement.CurrentModeReglement = tmpModeReglement
        ctrlModeReglement.ShowModeReglement()

        Using dlg As New FrmContainer(ctrlModeReglement)
        Dim result As DialogResult = dlg.ShowDialog()
        If (result = Windows.Forms.DialogResult.OK) Then
            ctrlModeReglement.updateModeReglement()
            tmpModeReglement = ctrlModeReglement.CurrentModeReglement
            Try
                m_svcFact2018.UpdateModeReglement(tmpModeReglement)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowModeReglements()
                Throw
            End Try

            ' Redraws the rows so the unbound code columns are asked for their values again after
            ' the update.
            DataGridView1.Refresh()

        End If
        End Using

    End Sub

    Private m_AppContext As ParametrageGeneral

    Public Sub Supprimer(tmpModeReglement As ModeReglement)

        If tmpModeReglement IsNot Nothing Then

            Dim msg As String
            msg = String.Format("Confirmez-vous la suppression du mode de règlement sélectionné ({0})?", tmpModeReglement.LibelleCourt)
            ' Button2 makes No the default, so pressing Enter does not delete.
            If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Try
                    Dim msgError As New StringBuilder
                    ' The check writes its reasons into msgError; when it fails they are appended
                    ' under the fixed heading, and nothing is deleted.
                    If Not m_helperFact2018.CheckIfSuppressionModeReglementPossible(tmpModeReglement, msgError) Then
                        Dim msgInfo As String
                        msgInfo = "Suppression impossible ou interdite: " + System.Environment.NewLine
                        If msgError.Length > 0 Then
                            msgInfo += System.Environment.NewLine
                            msgInfo += msgError.ToString
                        End If
                        MessageBox.Show(msgInfo, "Suppression impossible", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' The delete runs before the Remove, so a failing delete leaves the row in the
                    ' grid and only shows the error.
                    m_helperFact2018.DeleteModeReglement(tmpModeReglement.Id)
                    m_ModeReglements.Remove(tmpModeReglement)
                    DataGridView1.DataSource = m_ModeReglements
                    DataGridView1.Refresh()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If

    End Sub

    ' Création des colonnes
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn

        ' Builds a text column bound to boundProperty, sized to its cells and centred; callers
        ' adjust the result afterwards where needed.
        Dim dataGridViewColumn As New DataGridViewTextBoxColumn
        dataGridViewColumn.Name = name
        dataGridViewColumn.DataPropertyName = boundProperty
        dataGridViewColumn.HeaderText = headerText
        dataGridViewColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        dataGridViewColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return dataGridViewColumn

    End Function

    Private colIdModeReglement As DataGridViewTextBoxColumn
    Private colLibelle As DataGridViewTextBoxColumn
    Private colLibelleCourt As DataGridViewTextBoxColumn
    Private colCodeComptable As DataGridViewTextBoxColumn
    Private colJournalComptable As DataGridViewTextBoxColumn


    ' Création des colonnes
    Public Sub CreateColumns()

        colIdModeReglement = CreateColumn("colIdModeReglement", "n°", "Id")
        colLibelle = CreateColumn("colLibelle", "Libelle", "Libelle")
        colLibelleCourt = CreateColumn("colLibelleCourt", "Libelle court", "LibelleCourt")
        ' The empty property name leaves these columns unbound, so their values come from
        ' CellValueNeeded.
        colCodeComptable = CreateColumn("colCodeComptable", "Code comptable", "")
        colJournalComptable = CreateColumn("colJournalComptable", "Journal comptable", "")

        ' The label column takes the remaining width and is left-aligned, unlike the centred
        ' defaults from CreateColumn.
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        colLibelle.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft


        ' The order of this array is the left-to-right order of the columns in the grid.
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colLibelle, colLibelleCourt, colCodeComptable, colJournalComptable})


    End Sub

    Public Sub ShowModeReglements()

        ' SortableBindingList wraps the service list so the grid can sort it; each call replaces
        ' the list, so items held from before are no longer the bound ones.
        m_ModeReglements = New SortableBindingList(Of ModeReglement)(m_svcFact2018.GetModeReglementList())

        m_CompteComptables = m_svcFact2018.GetCompteComptableList()
        m_Journals = m_svcFact2018.GetJournalComptableList()

        DataGridView1.DataSource = m_ModeReglements
    End Sub

    Private Function GetSelectedModeReglement() As ModeReglement

        ' Counts selected rows instead of reading the current cell, so a multi-row selection
        ' returns Nothing.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
            ' A row with no bound item, such as the grid's empty new row, yields Nothing.
            If row.DataBoundItem IsNot Nothing Then
                Return CType(row.DataBoundItem, ModeReglement)
            End If
        End If
        Return Nothing

    End Function


    Private Sub DataGridView_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded
        Try
            ' Resolves the row's IdCompteComptable through the lookup; with id 7 and an account 7
            ' in the list the cell shows that account's code, otherwise it shows 7.
            If e.ColumnIndex = colCodeComptable.Index Then
                If TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is ModeReglement Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim idCompteComptable As Short = DirectCast(row.DataBoundItem, ModeReglement).IdCompteComptable
                    Dim compteComptable As CompteComptable = m_CompteComptables.GetById(idCompteComptable)
                    If compteComptable IsNot Nothing Then
                        e.Value = compteComptable.CodeComptable
                    Else
                        ' Falls back to the raw id when the lookup has no match, so the cell never
                        ' stays empty for a bound row.
                        e.Value = idCompteComptable
                    End If
                End If
            End If

            ' Same resolution as the account column, using IdJournalComptable and the journal
            ' code.
            If e.ColumnIndex = colJournalComptable.Index Then
                If TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is ModeReglement Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim idJournalComptable As Short = DirectCast(row.DataBoundItem, ModeReglement).IdJournalComptable
                    Dim JournalComptable As JournalComptable = m_Journals.GetById(idJournalComptable)
                    If JournalComptable IsNot Nothing Then
                        e.Value = JournalComptable.CodeJournal
                    Else
                        e.Value = idJournalComptable
                    End If
                End If
            End If
        Catch ex As Exception
            ' Shows the full exception text, stack included, rather than only its message.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ' La modification d'un object se produit en double cliquant
    Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            ' The wait cursor covers the whole edit dialog and is reset after Modifier returns
            ' normally.
            Cursor.Current = Cursors.WaitCursor
            Dim tmpModeReglement As ModeReglement = GetSelectedModeReglement()
            If tmpModeReglement IsNot Nothing Then
                Modifier(tmpModeReglement)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged

        ' Uses the same exactly-one-row rule as GetSelectedModeReglement, so the buttons are
        ' enabled only when a click would act.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If

    End Sub

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        ' Returns True unconditionally, so the container never blocks OK or closing on this
        ' control.
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function


    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on each read, so the title reflects the current
            ' TitreFormulaire and the close button is always shown.
            Dim props As New ContainableProperties
            props.AffichageBoutonFermer = True
            props.Title = m_TitreFormulaire

            Return props
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            ' Returns the same ContainableEvents instance on every read.
            Return myEvents
        End Get
    End Property


End Class
