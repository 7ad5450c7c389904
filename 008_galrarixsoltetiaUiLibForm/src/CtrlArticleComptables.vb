' A user control that lists accounting articles in a grid and lets the user add, edit and delete
' them through a modal FrmContainer hosting a CtrlArticleComptable, saving each change through the
' IServiceFacture2018 service. The grid columns are built by hand; the linked-item and family
' columns have no bound property and get their text in CellValueNeeded from lookup lists loaded
' with the articles. The embedded CtrlArticleComptableContrat1 keeps its own article list, which
' Ajouter and Supprimer update alongside the grid, and its three chosen articles are saved by
' UpdateAndSaveArticleComptableForContrat. AppContext must be set before ShowArticleComptables or
' ReloadGrid runs, because both read its ModeClassementItem to load items. As an IContainable,
' PerformOK validates only the contract control.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports System.Text
Imports System.ComponentModel

Public Class CtrlArticleComptables
    Implements IContainable

    ''' <summary>
    ''' Handed out unchanged by CustomEvents, so the host always sees the same events object.
    ''' </summary>
    Private myEvents As ContainableEvents = New ContainableEvents()

    ''' <summary>
    ''' The grid's data source. ShowArticleComptables and ReloadGrid replace it with a new list; Add
    ''' and Remove on it update the grid without a reload.
    ''' </summary>
    Dim m_ArticleComptables As BindingList(Of galrarix.soltetia.CoreStd.ArticleComptable)
    ''' <summary>
    ''' Lookup lists read by CellValueNeeded to turn family and item ids into labels.
    ''' </summary>
    Dim m_Familles As FamilleComptableList

    Dim m_svcFact2018 As IServiceFacture2018
    Private m_helperFact2018 As Facture2018Helper = New Facture2018Helper()

    Dim svcItem As IServiceItem
    Dim m_Items As ItemList

    ''' <summary>
    ''' Set while a row is removed from the bound list so SelectionChanged and CellValueNeeded skip
    ''' their work during the removal.
    ''' </summary>
    Dim m_bloqueEvtSelectionChanged As Boolean = False
    ''' <summary>
    ''' Stays True until the Load event, so checkbox changes made before the control is loaded do
    ''' not reload the grid.
    ''' </summary>
    Dim m_bloqueChkEvtInLoad As Boolean = True

    Dim m_TitreFormulaire As String

    Dim m_AppContext As ParametrageGeneral

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_helperFact2018.AppContext = m_AppContext
        m_svcFact2018 = ServiceFactory.CreateServiceFacture2018

        svcItem = ServiceFactory.CreateServiceItem


        ' Without this the grid would add a column for every public property of ArticleComptable
        ' instead of only those from CreateColumns.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        CreateColumns()

        ' The contract sub-control is loaded here, before AppContext is set on this control.
        CtrlArticleComptableContrat1.Performload()
        CtrlArticleComptableContrat1.ShowArticleComptableForContrat()
    End Sub

    Public Sub UpdateAndSaveArticleComptableForContrat()
        ' Saves the three articles chosen in the contract sub-control for the location, delivery
        ' and insurance lines.
        m_svcFact2018.UpdateArticleComptableForContratLoc(CtrlArticleComptableContrat1.ArticleForLigneLocation,
                                                          CtrlArticleComptableContrat1.ArticleForLigneLivraison,
                                                          CtrlArticleComptableContrat1.ArticleForLigneAssurance)
    End Sub

    Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(value As String)
            m_TitreFormulaire = value
        End Set
    End Property
    Public Property AppContext As ParametrageGeneral
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
            ' Keeps the helper on the same context as this control, since deletion checks go
            ' through the helper.
            m_helperFact2018.AppContext = m_AppContext
        End Set
        Get
            Return m_AppContext
        End Get
    End Property

    ''' <summary>
    ''' Each button handler catches any error and shows it with the operation name as the caption.
    ''' </summary>
    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' GetSelectedArticleComptable returns Nothing unless exactly one row is selected, so nothing
    ''' happens otherwise.
    ''' </summary>
    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try
            Dim tmpArticleComptable As ArticleComptable = GetSelectedArticleComptable()
            If (tmpArticleComptable IsNot Nothing) Then

                Modifier(tmpArticleComptable)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmpArticleComptable As ArticleComptable = GetSelectedArticleComptable()
            If (tmpArticleComptable IsNot Nothing) Then

                Supprimer(tmpArticleComptable)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Public Sub Ajouter()
        ' A fresh editor control is created and loaded for each dialog, with this control's
        ' context.
        Dim tmpCtrl As CtrlArticleComptable = New CtrlArticleComptable()
        tmpCtrl.AppContext = m_AppContext
        tmpCtrl.PerformLoad()

        Using frm As FrmContainer = New FrmContainer(tmpCtrl)
        If (frm.ShowDialog() = DialogResult.OK) Then
            ' Called before CurrentArticleComptable is read, so the article is taken only after
            ' updateArticleComptable has run.
            tmpCtrl.updateArticleComptable()
            Dim tmpArticleComptable As ArticleComptable = tmpCtrl.CurrentArticleComptable

            ' The new Id is the one the insert gave the new row.
            tmpArticleComptable.Id = m_svcFact2018.InsertArticleComptable(tmpArticleComptable)

            ' The same instance goes into the bound list and the contract sub-control's list, then
            ' the sub-control redisplays, so no reload is needed.
            m_ArticleComptables.Add(tmpArticleComptable)

            CtrlArticleComptableContrat1.ArticlesComptables.Add(tmpArticleComptable)
            CtrlArticleComptableContrat1.ShowArticleComptableForContrat()

        End If
        End Using


    End Sub
    Public Sub Modifier(tmpArticleComptable As ArticleComptable)
        Dim tmpCtrl As CtrlArticleComptable = New CtrlArticleComptable()
        tmpCtrl.AppContext = m_AppContext
        tmpCtrl.PerformLoad()

        ' The editor starts from the selected article and shows its values before the dialog
        ' opens.
        tmpCtrl.CurrentArticleComptable = tmpArticleComptable
        tmpCtrl.ShowArticleComptable()

        Using frm As FrmContainer = New FrmContainer(tmpCtrl)
        If (frm.ShowDialog() = DialogResult.OK) Then
            tmpCtrl.updateArticleComptable()
            tmpArticleComptable = tmpCtrl.CurrentArticleComptable

            Try
                m_svcFact2018.UpdateArticleComptable(tmpArticleComptable)
            Finally
                ' The grid is rebuilt from the service rather than patched, also when the update
                ' fails. This refreshes the looked-up columns and applies the hide filter to the
                ' edited article.
                ReloadGrid()
            End Try
        End If
        End Using


    End Sub

    Public Sub Supprimer(tmpArticleComptable As ArticleComptable)
        If (tmpArticleComptable IsNot Nothing) Then
            Dim msg = String.Format("Confirmez-vous la suppression de l'article sélectionné ({0})?", tmpArticleComptable.CodeArticle)
            ' Button2 makes No the default, so pressing Enter does not delete.
            If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Try
                    Dim sbRaison As StringBuilder = New StringBuilder()

                    ' The helper fills sbRaison with the reasons when it refuses; the reasons and
                    ' the note about deactivating are added only when sbRaison is not empty.
                    If (m_helperFact2018.CheckIfSuppressionArticleComptablePossible(tmpArticleComptable, sbRaison) = False) Then
                        Dim fullMsg = "Suppression impossible ou interdite: " + Environment.NewLine
                        If (sbRaison.Length > 0) Then
                            fullMsg += Environment.NewLine
                            fullMsg += sbRaison.ToString()
                            fullMsg += Environment.NewLine
                            fullMsg += "Note : vous pouvez masquer un article qui ne peut pas être supprimé en le désactivant"
                        End If
                        MessageBox.Show(fullMsg, "Suppression impossible", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' The delete runs before both lists are changed; if it throws, the Catch shows
                    ' the error and neither list is touched.
                    m_helperFact2018.DeleteArticleComptable(tmpArticleComptable.Id)

                    m_bloqueEvtSelectionChanged = True
                    m_ArticleComptables.Remove(tmpArticleComptable)
                    m_bloqueEvtSelectionChanged = False

                    ' The contract sub-control is told about the removal and redisplays, as in
                    ' Ajouter.
                    CtrlArticleComptableContrat1.ArticlesComptables.Remove(tmpArticleComptable)
                    CtrlArticleComptableContrat1.ShowArticleComptableForContrat()

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub


    ''' <summary>
    ''' Kept as fields so CellValueNeeded can compare e.ColumnIndex with each column's Index.
    ''' </summary>
    Private colIdArticleComptable As DataGridViewTextBoxColumn
    Private colLibelle As DataGridViewTextBoxColumn
    Private colItemLier As DataGridViewTextBoxColumn
    Private colCodeArticle As DataGridViewTextBoxColumn
    Private colFamilleComptable As DataGridViewTextBoxColumn


    ''' <summary>
    ''' Every column sizes to its cells and centres its text; callers change AutoSizeMode afterwards
    ''' where needed.
    ''' </summary>
    Public Function CreateColumn(name As String, headerText As String, boundProperty As String) _
       As DataGridViewTextBoxColumn
        Dim tmpColumn As DataGridViewTextBoxColumn =
              New DataGridViewTextBoxColumn
        tmpColumn.Name = name
        tmpColumn.DataPropertyName = boundProperty
        tmpColumn.HeaderText = headerText
        tmpColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        tmpColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return tmpColumn

    End Function
    Public Sub CreateColumns()
        colIdArticleComptable = CreateColumn("colIdArticleComptable", "n°", "Id")
        colLibelle = CreateColumn("colLibelle", "Libelle", "Libelle")
        ' An empty property name leaves the column unbound; its text comes from CellValueNeeded.
        colItemLier = CreateColumn("colItemLier", "Elément locatif lié", "")
        colCodeArticle = CreateColumn("colCodeArticle", "Code article", "CodeArticle")
        colFamilleComptable = CreateColumn("colFamilleComptable", "Famille comptable", "")
        ' Fill lets the family column take up whatever width the other columns leave.
        colFamilleComptable.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        ' The order of this array is the left-to-right display order.
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colCodeArticle, colLibelle, colItemLier, colFamilleComptable})

    End Sub

    ''' <summary>
    ''' Always fetches the families and items again, unlike ReloadGrid, which keeps lists it already
    ''' has.
    ''' </summary>
    Public Sub ShowArticleComptables()
        m_Familles = m_svcFact2018.GetFamilleComptableList()

        m_Items = svcItem.GetItemList(m_AppContext.ModeClassementItem)

        ' The checkbox state is passed to the service as its filter on hidden articles.
        m_ArticleComptables = New galrarix.soltetia.CoreStd.SortableBindingList(Of ArticleComptable)(m_svcFact2018.GetArticleComptableList(chkHideMasquer.Checked))
        DataGridView1.DataSource = m_ArticleComptables
    End Sub
    Public Sub ReloadGrid()
        ' A list that is Nothing or empty is fetched again; for example, a family list that came
        ' back with 0 entries is requested again on every reload.
        If (m_Familles Is Nothing OrElse m_Familles.Count = 0) Then
            m_Familles = m_svcFact2018.GetFamilleComptableList()
        End If
        If (m_Items Is Nothing OrElse m_Items.Count = 0) Then
            m_Items = svcItem.GetItemList(m_AppContext.ModeClassementItem)
        End If
        m_ArticleComptables = New galrarix.soltetia.CoreStd.SortableBindingList(Of ArticleComptable)(m_svcFact2018.GetArticleComptableList(chkHideMasquer.Checked))
        DataGridView1.DataSource = m_ArticleComptables
    End Sub

    Private Sub chkHideMasquer_CheckedChanged(sender As Object, e As EventArgs) Handles chkHideMasquer.CheckedChanged
        If (m_bloqueChkEvtInLoad = False) Then
            ReloadGrid()
        End If
    End Sub

    Private Function GetSelectedArticleComptable() As ArticleComptable
        ' With two rows selected the count is 2, so Nothing is returned and the caller does
        ' nothing.
        If (DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1) Then
            Dim tmprow As DataGridViewRow = DataGridView1.SelectedRows(0)
            If tmprow.DataBoundItem IsNot Nothing Then
                ' The bound object is returned as ArticleComptable through an implicit conversion
                ' from Object.
                Return tmprow.DataBoundItem
            End If
        End If
        Return Nothing
    End Function

    Private Sub datagridview_cellvalueneeded(ByVal sender As Object,
    ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) _
    Handles DataGridView1.CellValueNeeded
        Try
            ' Skipped while Supprimer removes a row from the bound list.
            If (m_bloqueEvtSelectionChanged = False) Then
                If (DataGridView1.Rows(e.RowIndex) IsNot Nothing) AndAlso (DataGridView1.Rows(e.RowIndex).DataBoundItem IsNot Nothing) Then
                    If (e.ColumnIndex = colItemLier.Index) Then
                        If (TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is ArticleComptable) Then
                            Dim gridRow As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                            If (gridRow IsNot Nothing) Then
                                Dim curArticleComptable As ArticleComptable = gridRow.DataBoundItem
                                If (curArticleComptable IsNot Nothing) Then
                                    Dim idItemLier As Integer = curArticleComptable.IdItemLier
                                    ' An id of 0 or below shows "-", and so does an id with no
                                    ' match in m_Items; for example, IdItemLier 12 with no item 12
                                    ' shows "-".
                                    If (idItemLier > 0) Then
                                        Dim tmpItem As Item = m_Items.getById(idItemLier)
                                        If (tmpItem IsNot Nothing) Then
                                            e.Value = tmpItem.Libelle
                                        Else
                                            e.Value = "-"
                                        End If
                                    Else
                                        e.Value = "-"
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Both column checks run for every cell, so a cell matches at most one of
                    ' them.
                    If (e.ColumnIndex = colFamilleComptable.Index) Then
                        If (TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is ArticleComptable) Then
                            Dim gridRow As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                            If (gridRow IsNot Nothing) Then
                                Dim curArticleComptable As ArticleComptable = gridRow.DataBoundItem
                                If (curArticleComptable IsNot Nothing) Then
                                    Dim idFamille As Integer = curArticleComptable.IdFamille
                                    ' Unlike the item column, a family id of 0 or below sets no
                                    ' value at all; only an id with no match in m_Familles shows
                                    ' "-".
                                    If (idFamille > 0) Then
                                        Dim famille As FamilleComptable = m_Familles.GetById(idFamille)
                                        If (famille IsNot Nothing) Then
                                            e.Value = famille.Libelle
                                        Else
                                            e.Value = "-"
                                        End If

                                    End If

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' The full exception text is shown, not just its message.
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking opens the same edit flow as the Modifier button, with a wait cursor while
    ''' the dialog opens.
    ''' </summary>
    Private Sub DataGridView_DoubleClick(ByVal sender As Object,
 ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim tmpArticleComptable = GetSelectedArticleComptable()
            If (tmpArticleComptable IsNot Nothing) Then
                Modifier(tmpArticleComptable)
            End If
            System.Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try

    End Sub
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' Edit and delete are enabled only when exactly one row is selected, matching the rule in
        ' GetSelectedArticleComptable.
        If (m_bloqueEvtSelectionChanged = False) Then

            If (DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1) Then
                btnModifier.Enabled = True
                btnSupprimer.Enabled = True
            Else
                btnModifier.Enabled = False
                btnSupprimer.Enabled = False
            End If
        End If

    End Sub


    ''' <summary>
    ''' The result of checkValues becomes the value returned to the host.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If (checkValues()) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Closing is never refused.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new properties object is built on each read: the close button is hidden and the
            ' title comes from TitreFormulaire.
            Dim props As ContainableProperties = New ContainableProperties()
            props.AffichageBoutonFermer = False
            props.Title = m_TitreFormulaire
            Return props
        End Get
    End Property
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function checkValues() As Boolean
        Dim bResult As Boolean = True

        ' Only the contract sub-control's CheckValues takes part; the And keeps any False result
        ' from it.
        bResult = bResult And CtrlArticleComptableContrat1.CheckValues()

        Return bResult
    End Function

    Private Sub CtrlArticleComptables_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' From now on, ticking or unticking the checkbox reloads the grid.
        m_bloqueChkEvtInLoad = False

    End Sub
End Class
