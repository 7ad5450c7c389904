Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

''' <summary>
''' Lists the accessories in a read-only grid and adds, edits or deletes them through CtrlAccessoire.
''' Each change goes to the service before the bound list is updated.
''' </summary>
Public Class CtrlAccessoires : Implements IContainable

    ''' <summary>
    ''' This stays Nothing until ShowAccessoires runs, and Ajouter and Supprimer add to it and
    ''' remove from it, so the list must be shown before either is used.
    ''' </summary>
    Private m_Accessoires As BindingList(Of Accessoire)
    ''' <summary>
    ''' The service is created once in the constructor and used for every list, insert, update and
    ''' delete.
    ''' </summary>
    Private svc As IServiceAccessoire

    Public Property AppContext As ParametrageGeneral

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        svc = ServiceFactory.CreateServiceAccessoire()
        ' Le format de présentation de la grille
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Créer les colonnes
        CreateColumns()

    End Sub

    Private Sub btnAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAjouter.Click
        Try
            ' Each button wraps its action so that a service error shows a message box titled with
            ' the action instead of escaping the handler.
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifier.Click
        Try
            ' GetSelectedAccessoire returns Nothing unless exactly one row is selected, and in
            ' that case the click does nothing.
            Dim acc As Accessoire = GetSelectedAccessoire()
            If acc IsNot Nothing Then
                Modifier(acc)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupprimer.Click
        Try
            Dim acc As Accessoire = GetSelectedAccessoire()
            If acc IsNot Nothing Then
                Supprimer(acc)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "IContainable"

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim ret As ContainableProperties = New ContainableProperties
            ' The list screen has a close button and no accept button; its PerformOK has nothing
            ' to validate.
            ret.AffichageBoutonFermer = True
            ret.Title = "Gestion des accessoires..."
            ret.NoAcceptBouton = True
            Return ret
        End Get
    End Property

    Private myEvents As ContainableEvents = New ContainableEvents
    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

#End Region

#Region "Traitements"

    Public Sub Ajouter()
        ' The new editor has no CurrentAccessoire, so updateAccessoire creates the accessory after
        ' OK.
        Dim ctrl As CtrlAccessoire = New CtrlAccessoire
        ctrl.PerformLoad()

        ' Using disposes the dialog, because a form shown with ShowDialog is not disposed when it
        ' closes.
        Using c As FrmContainer = New FrmContainer(ctrl)

        ' Any other result, such as a cancel, leaves both the store and the list unchanged.
        If c.ShowDialog() = DialogResult.OK Then
            ctrl.updateAccessoire()
            ' InsertAccessoire writes the new id back into the accessory.
            Dim tmpAccessoire As Accessoire = ctrl.CurrentAccessoire
            svc.InsertAccessoire(tmpAccessoire)
            ' The accessory is added to the list only after the insert returns, so a failed insert
            ' throws before the grid gets a row.
            m_Accessoires.Add(tmpAccessoire)
        End If
        End Using
    End Sub

    Public Sub Modifier(ByVal tmpAccessoire As Accessoire)
        Dim ctrl As CtrlAccessoire = New CtrlAccessoire
        ' The bound item itself is passed, so the dialog's values land directly in the grid's
        ' object.
        ctrl.CurrentAccessoire = tmpAccessoire
        ctrl.PerformLoad()
        ctrl.ShowAccessoire()

        Using c As FrmContainer = New FrmContainer(ctrl)

        If c.ShowDialog() = DialogResult.OK Then
            ctrl.updateAccessoire()
            Try
                svc.UpdateAccessoire(ctrl.CurrentAccessoire)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowAccessoires()
                Throw
            End Try
            ' Refresh repaints the rows so that they show the new values of the edited bound item.
            DataGridView1.Refresh()
        End If
        End Using
    End Sub

    Public Sub Supprimer(ByVal tmpAccessoire As Accessoire)
        Dim msg As String
        msg = String.Format("Confirmez-vous la suppression de l'accessoire sélectionné ({0})?", tmpAccessoire.Libelle)
        ' Button2 (No) is the default, so pressing Enter does not delete.
        If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' The store delete comes first; if it throws, the accessory stays in the grid.
            svc.DeleteAccessoire(tmpAccessoire)
            m_Accessoires.Remove(tmpAccessoire)
        End If
    End Sub

#End Region

#Region "Creation DataGridView Control"

    Dim colIdAccessoire As DataGridViewTextBoxColumn
    Dim colLibelle As DataGridViewTextBoxColumn
    Dim colReference As DataGridViewTextBoxColumn
    Dim colFonctionnel As DataGridViewCheckBoxColumn

    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
        Dim col As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        ' Every text column sizes itself to its cells; CreateColumns then switches the label
        ' column to Fill.
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Return col
    End Function

    Private Function CreateCheckBoxColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewCheckBoxColumn
        Dim col As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        ' The check boxes are centred in their cells.
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

    Public Sub CreateColumns()
        ' The property is spelt idAcccessoire (three c's) in Accessoire.
        colIdAccessoire = Me.CreateColumn("colIdAccessoire", "N° Accessoire", "idAcccessoire")
        colLibelle = Me.CreateColumn("colLibelle", "Libellé", "Libelle")
        colReference = Me.CreateColumn("colReference", "Référence", "Reference")
        colFonctionnel = Me.CreateCheckBoxColumn("colFonctionnel", "Fonctionnel", "Fonctionnel")
        ' Libellé takes the width that the AllCells columns leave free.
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' The array order here is the display order of the columns.
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colIdAccessoire, colLibelle, colReference, colFonctionnel})
    End Sub

#End Region

    Public Sub ShowAccessoires()
        ' Each call fetches a fresh list and rebinds the grid, so any item objects taken from the
        ' previous list no longer belong to the grid.
        m_Accessoires = New SortableBindingList(Of Accessoire)(svc.GetAccessoireList())
        DataGridView1.DataSource = m_Accessoires
    End Sub

    Private Function GetSelectedAccessoire() As Accessoire
        ' Two or more selected rows count as no selection here, which matches the button enabling
        ' in SelectionChanged.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim row1 As DataGridViewRow = Me.DataGridView1.SelectedRows(0)
            ' A row with no bound object gives Nothing rather than a failed cast.
            If row1.DataBoundItem IsNot Nothing Then
                Return DirectCast(row1.DataBoundItem, Accessoire)
            End If
        End If
        Return Nothing
    End Function

    Private Sub DataGridView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            ' A double-click edits like the Modifier button, but errors are shown with
            ' ex.ToString, which includes the stack trace.
            Cursor.Current = Cursors.WaitCursor
            Dim acc As Accessoire = GetSelectedAccessoire()
            If acc IsNot Nothing Then
                Modifier(acc)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' Modifier and Supprimer are enabled only when exactly one row is selected, the same rule
        ' GetSelectedAccessoire applies.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

End Class
