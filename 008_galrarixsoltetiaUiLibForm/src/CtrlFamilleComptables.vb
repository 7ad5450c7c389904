' Manages the list of accounting families shown in a grid, with add, edit and delete actions for
' it. ShowFamilleComptables must run first: it loads the rate, account and journal lookup lists
' and binds the family list that Ajouter, Modifier and Supprimer then change. Each add or edit
' opens a CtrlFamilleComptable editor inside a modal FrmContainer and writes the result through
' the invoicing service. Deletes are checked and carried out by the helper. The cell-value handler
' turns each family's stored ids into readable codes using the cached lookup lists.
Imports System.Text
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlFamilleComptables
    Implements IContainable

    ''' <summary>
    ''' Returned as-is by CustomEvents, so the host always gets the same instance.
    ''' </summary>
    Private myEvents As New ContainableEvents
    ''' <summary>
    ''' Stays Nothing until ShowFamilleComptables runs. Ajouter adds to it and Supprimer removes
    ''' from it, so the bound grid changes without a reload.
    ''' </summary>
    Private m_FamilleComptables As System.ComponentModel.BindingList(Of FamilleComptable)
    ''' <summary>
    ''' This field and the two below are loaded by ShowFamilleComptables. The cell-value handler
    ''' uses them to turn ids into display text.
    ''' </summary>
    Private m_TauxTvas As TauxTVAList
    Private m_CompteComptables As CompteComptableList
    Private m_Journals As JournalComptableList
    Private svcFact2018 As IServiceFacture2018
    Private m_helperFact2018 As New Facture2018Helper
    Private m_TitreFormulaire As String

#Region "Constructors"

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' The service is created once per control and shared by every load, insert and update
        ' below.
        svcFact2018 = ServiceFactory.CreateServiceFacture2018()
        ' With automatic generation off, the grid shows only the columns that CreateColumns adds,
        ' not every public property of FamilleComptable.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        CreateColumns()

    End Sub

#End Region

    Public Property TitreFormulaire() As String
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
        Set(value As ParametrageGeneral)
            ' The value is also passed to the helper, so the deletion check and the delete run
            ' with the same settings as this control.
            m_AppContext = value
            m_helperFact2018.AppContext = m_AppContext
        End Set
    End Property

    Private m_AppContext As ParametrageGeneral
    Private colIdFamilleComptable As System.Windows.Forms.DataGridViewTextBoxColumn
    Private colLibelle As System.Windows.Forms.DataGridViewTextBoxColumn
    Private colTypeOperation As System.Windows.Forms.DataGridViewTextBoxColumn
    Private colCodeComptable As System.Windows.Forms.DataGridViewTextBoxColumn
    Private colJournalComptable As System.Windows.Forms.DataGridViewTextBoxColumn
    Private colTva As System.Windows.Forms.DataGridViewTextBoxColumn

    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try
            ' Nothing unless exactly one bound row is selected, in which case the click does
            ' nothing.
            Dim tmpFamilleComptable As FamilleComptable = GetSelectedFamilleComptable()
            If (Not tmpFamilleComptable Is Nothing) Then
                Modifier(tmpFamilleComptable)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmpFamilleComptable As FamilleComptable = GetSelectedFamilleComptable()
            If (Not tmpFamilleComptable Is Nothing) Then
                Dim msgBuilder As New StringBuilder()
                ' This refuses a blocked delete before any confirmation is asked. Supprimer asks
                ' for confirmation and then runs the same check again before deleting.
                If (Not m_helperFact2018.CheckIfSuppressionFamillePossible(tmpFamilleComptable, msgBuilder)) Then
                    Dim msgBox As String = "Suppression impossible ou interdite: " & Environment.NewLine
                    If (msgBuilder.Length > 0) Then
                        msgBox += Environment.NewLine
                        msgBox += msgBuilder.ToString
                    End If
                    MessageBox.Show(msgBox, "Suppression impossible", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Supprimer(tmpFamilleComptable)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Ajouter()
        Dim ctrl As New CtrlFamilleComptable
        ' The editor loads its own data before it is placed in the dialog. Here it starts empty
        ' because no family is assigned.
        ctrl.PerformLoad()
        Using frm As New FrmContainer(ctrl)
            Dim rep As DialogResult = frm.ShowDialog()
            If rep = DialogResult.OK Then
                ' Values are copied from the editor into CurrentFamilleComptable only after OK. On
                ' Cancel nothing is inserted or added to the list.
                ctrl.updateFamilleComptable()
                Dim tmpFamilleComptable As FamilleComptable = ctrl.CurrentFamilleComptable
                ' The new family takes the Id its insert gave it. Supprimer later deletes by this Id.
                tmpFamilleComptable.Id = svcFact2018.InsertFamilleComptable(tmpFamilleComptable)
                ' Adding to the binding list shows the new row at once. If ShowFamilleComptables
                ' has not run yet, m_FamilleComptables is still Nothing at this point.
                m_FamilleComptables.Add(tmpFamilleComptable)
            End If
        End Using
    End Sub

    Public Sub Modifier(tmpFamilleComptable As FamilleComptable)
        Dim ctrl As New CtrlFamilleComptable
        ctrl.PerformLoad()
        ' The editor gets the bound grid item itself, not a copy made here, and
        ' ShowFamilleComptable fills the editor's fields from it.
        ctrl.CurrentFamilleComptable = tmpFamilleComptable
        ctrl.ShowFamilleComptable()
        Using frm As New FrmContainer(ctrl)

            Dim rep As DialogResult = frm.ShowDialog()
            If (rep = DialogResult.OK) Then
                ctrl.updateFamilleComptable()
                tmpFamilleComptable = ctrl.CurrentFamilleComptable
                Try
                    svcFact2018.UpdateFamilleComptable(tmpFamilleComptable)
                Catch
                    ' The bound item already holds the dialog values; reload so the grid matches the store.
                    ShowFamilleComptables()
                    Throw
                End Try
                ' Repaints the grid so the lookup columns ask for their values again and show the
                ' edited ids.
                DataGridView1.Refresh()
            End If
        End Using
    End Sub

    Public Sub Supprimer(tmpFamilleComptable As FamilleComptable)
        If (tmpFamilleComptable Is Nothing) Then
            Return
        End If

        Dim msgBox As String = String.Format(
            "Confirmez-vous la suppression de la famille comptable sélectionnée ({0})?",
            tmpFamilleComptable.Libelle)
        Dim rep As DialogResult = MessageBox.Show(msgBox, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                                  MessageBoxDefaultButton.Button2)
        If (rep = DialogResult.No) Then
            Return
        End If

        Try
            Dim msgBuilder As New StringBuilder()
            If (Not m_helperFact2018.CheckIfSuppressionFamillePossible(tmpFamilleComptable, msgBuilder)) Then
                Dim msgBoxText As String = "Suppression impossible ou interdite: " & Environment.NewLine
                If (msgBuilder.Length > 0) Then
                    msgBoxText += Environment.NewLine
                    msgBoxText += msgBuilder.ToString
                End If
                MessageBox.Show(msgBoxText, "Suppression impossible", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The row leaves the list only after the stored delete. If DeleteFamille throws,
                ' the error is shown and the row stays on the grid.
                m_helperFact2018.DeleteFamille(tmpFamilleComptable.Id)
                m_FamilleComptables.Remove(tmpFamilleComptable)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Function CreateColumn(name As String, headerText As String, boundProperty As String) As DataGridViewTextBoxColumn
        Dim column As New DataGridViewTextBoxColumn()
        column.Name = name
        ' Links the column to a property of the bound item. An empty string leaves the column with
        ' no bound value; the cell-value handler supplies its text.
        column.DataPropertyName = boundProperty
        column.HeaderText = headerText
        ' AllCells sizes each column to its widest cell, header included.
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return column
    End Function

    Public Sub CreateColumns()
        colIdFamilleComptable = CreateColumn("colIdFamilleComptable", "n°", "Id")
        colLibelle = CreateColumn("colLibelle", "Libelle", "Libelle")
        colTypeOperation = CreateColumn("colTypeOperation", "Type operation", "")
        colCodeComptable = CreateColumn("colCodeComptable", "Code comptable", "")
        colJournalComptable = CreateColumn("colJournalComptable", "Journal comptable", "")
        colTva = CreateColumn("colTva", "Tva", "")

        ' Libelle fills the remaining width and is left-aligned, while the other columns keep the
        ' centred style from CreateColumn.
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colLibelle.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        colLibelle.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' The order of this array is the order of columns on screen, with Libelle first.
        DataGridView1.Columns.AddRange(New DataGridViewColumn() _
                                               {colLibelle, colTva, colCodeComptable, colJournalComptable, colTypeOperation})

    End Sub

    Public Sub ShowFamilleComptables()
        ' The lookups are loaded before the grid is bound, so they are ready when the grid first
        ' asks for the unbound cell values.
        m_CompteComptables = svcFact2018.GetCompteComptableList()
        m_TauxTvas = svcFact2018.GetTauxTVAList()
        m_Journals = svcFact2018.GetJournalComptableList()

        ' A new list replaces the old one on each call, so this also reloads the grid from the
        ' store, as Modifier does after a failed update.
        m_FamilleComptables = New SortableBindingList(Of FamilleComptable)(svcFact2018.GetFamilleComptableList)
        DataGridView1.DataSource = m_FamilleComptables
    End Sub

    Private Function GetSelectedFamilleComptable() As FamilleComptable
        ' Counts rows in the Selected state. The same single-row rule enables or disables the
        ' Modifier and Supprimer buttons in SelectionChanged.
        Dim counti As Integer = DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected)
        If counti = 1 Then
            Dim tmpRow As DataGridViewRow = DataGridView1.SelectedRows(0)
            ' The row has no data-bound item in some cases, such as the grid's new-row line;
            ' Nothing is then returned.
            If (Not tmpRow.DataBoundItem Is Nothing) Then
                Return DirectCast(tmpRow.DataBoundItem, FamilleComptable)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills the four columns that have no bound property. Each block matches one column by index,
    ''' reads an id from the bound family and turns it into text.
    ''' </summary>
    Private Sub datagridview_cellvalueneeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded
        Try
            If (e.ColumnIndex = colTva.Index) Then
                ' This type test also skips rows whose bound item is Nothing.
                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is FamilleComptable Then
                    Dim tmpRow As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim tmpIdTaux As Short =
                            DirectCast(tmpRow.DataBoundItem, FamilleComptable).IdTauxTva
                    Dim tmpTauxTva As TauxTVA = m_TauxTvas.GetById(tmpIdTaux)
                    If (Not tmpTauxTva Is Nothing) Then
                        ' For example, a found rate of 5.5 shows as "5.50". If the id is not in
                        ' the cached list, the raw id is shown, such as 7.
                        e.Value = tmpTauxTva.Taux.ToString("0.00")
                    Else
                        e.Value = tmpIdTaux
                    End If
                End If
            End If

            If (e.ColumnIndex = colTypeOperation.Index) Then
                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is FamilleComptable Then
                    Dim tmpRow As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim tmpIdTypeOpComptable As Short =
                            DirectCast(tmpRow.DataBoundItem, FamilleComptable).IdTypeOperationComptable
                    ' The stored Short is cast to the enum, and its label comes from GetLibelle.
                    ' No lookup list is involved in this column.
                    e.Value = TypeOperationComptableEnumTools.GetLibelle(
                        CType(tmpIdTypeOpComptable, TypeOperationComptableEnum))
                End If
            End If

            If (e.ColumnIndex = colCodeComptable.Index) Then
                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is FamilleComptable Then
                    Dim tmpRow As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim tmpIdCptComptable As Short =
                            DirectCast(tmpRow.DataBoundItem, FamilleComptable).IdCompteComptable
                    ' The same pattern as the rate column: show the account code if the id is
                    ' found, else the raw id.
                    Dim tmpCompteComptable As CompteComptable = m_CompteComptables.GetById(tmpIdCptComptable)
                    If (Not tmpCompteComptable Is Nothing) Then
                        e.Value = tmpCompteComptable.CodeComptable
                    Else
                        e.Value = tmpIdCptComptable
                    End If
                End If
            End If

            If (e.ColumnIndex = colJournalComptable.Index) Then
                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is FamilleComptable Then
                    Dim tmpRow As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim tmpIdJournal As Short =
                            DirectCast(tmpRow.DataBoundItem, FamilleComptable).IdJournal
                    ' Shows the journal code if the id is found, else the raw id.
                    Dim tmpJournal As JournalComptable = m_Journals.GetById(tmpIdJournal)
                    If (Not tmpJournal Is Nothing) Then
                        e.Value = tmpJournal.CodeJournal
                    Else
                        e.Value = tmpIdJournal
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            ' The wait cursor covers the time until the editor dialog opens. It is set back to the
            ' default once Modifier returns.
            Cursor.Current = Cursors.WaitCursor

            Dim tmpFamilleComptable As FamilleComptable = GetSelectedFamilleComptable()
            If (Not tmpFamilleComptable Is Nothing) Then
                Modifier(tmpFamilleComptable)
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        Dim rowCount As Integer = DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected)
        ' Buttons are enabled only for exactly one selected row. With zero or several rows
        ' selected, both are disabled.
        Dim isSingleRowSelected As Boolean = rowCount = 1

        btnModifier.Enabled = isSingleRowSelected
        btnSupprimer.Enabled = isSingleRowSelected
    End Sub

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        ' This control never blocks the container's OK.
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        ' This control never blocks closing.
        Return True
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new instance is built on every read, so a later change to TitreFormulaire shows on
            ' the next read.
            Dim result As New ContainableProperties
            result.AffichageBoutonFermer = True
            result.Title = m_TitreFormulaire
            Return result
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

End Class
