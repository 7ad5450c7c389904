' Shows the deposit guarantees from the deposit service in a grid and lets the user add, edit and
' delete them. ShowDepotGaranties binds a SortableBindingList to the grid, using columns built
' once in the constructor. Each action opens a CtrlDepotGarantie inside a FrmContainer dialog,
' saves through svc, and then updates the bound list so the grid follows. The type column has no
' bound property, and its text comes from the CellValueNeeded handler. The IContainable members
' let a FrmContainer host this panel, taking its title and events from here.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

''' <summary>
''' Panel permettant de gérer une collection de DepotGaranties
''' </summary>
Public Class CtrlDepotGaranties
    Implements IContainable

    ''' <summary>
    ''' Evènement associés au conteneur
    ''' </summary>
    ''' <remarks>Pour pouvoir exposer la gestion des boutons de navigation/actions dans FrmContainer</remarks>
    Dim myEvents As New ContainableEvents

    ''' <summary>
    ''' Bound to the grid by ShowDepotGaranties. Ajouter and Supprimer add to and remove from this
    ''' list, so ShowDepotGaranties must run before them.
    ''' </summary>
    Dim m_DepotGaranties As ComponentModel.BindingList(Of DepotGarantie)
    Dim svc As IServiceDepotGarantie


    ''' <summary>
    '''  Titre du formulaire (pour destination de IContainable)
    ''' </summary>
    Dim m_TitreFormulaire As String


    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        svc = ServiceFactory.CreateServiceDepotGarantie

        'cette ligne est nécessaire pour réellement utiliser la config de colonnes de la gridview.
        DataGridView1.AutoGenerateColumns = False

        ' Header visual styles are turned off so that header cell styling takes effect. Rows
        ' alternate between Bisque and Beige.
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Columns are built once, after automatic generation is switched off, so binding later
        ' shows only these columns.
        CreateColumns()

    End Sub

    ''' <summary>
    ''' titre à afficher sur le dialogue conteneur
    ''' </summary>
    Public Property TitreFormulaire() As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(ByVal Value As String)
            m_TitreFormulaire = Value
        End Set
    End Property

    ''' <summary>
    ''' Errors from the dialog or the service are shown in a message box titled with the action
    ''' name; the two handlers below do the same.
    ''' </summary>
    Private Sub btnAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnModifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifier.Click
        Try
            Dim tmp As DepotGarantie = GetSelectedDepotGarantie()
            If tmp IsNot Nothing Then
                Modifier(tmp)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmp As DepotGarantie = GetSelectedDepotGarantie()
            If tmp IsNot Nothing Then
                Supprimer(tmp)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a freshly loaded CtrlDepotGarantie in a dialog. Nothing is saved unless the dialog
    ''' returns OK.
    ''' </summary>
    Public Sub Ajouter()
        Dim DepotGarantieCtrl As New CtrlDepotGarantie
        DepotGarantieCtrl.PerformLoad()
        Using dlg As New FrmContainer(DepotGarantieCtrl)
        If dlg.ShowDialog = DialogResult.OK Then
            DepotGarantieCtrl.updateDepotGarantie()
            Dim tmp As DepotGarantie = DepotGarantieCtrl.CurrentDepotGarantie
            ' The deposit is inserted before it is added to the grid, so a failed insert leaves
            ' the list unchanged. Its id is the one the insert gave the new row.
            tmp.IdDepotGarantie = svc.InsertDepotGarantie(tmp)
            m_DepotGaranties.Add(tmp)
        End If
        End Using

    End Sub

    ''' <summary>
    ''' The control edits the same object the grid row is bound to, so on OK the row shows the new
    ''' values once Refresh redraws it. A failed update rethrows, and the button or double-click
    ''' handler reports it.
    ''' </summary>
    Public Sub Modifier(ByVal tmpDepotGarantie As DepotGarantie)
        Dim depotGarantieCtrl As New CtrlDepotGarantie
        depotGarantieCtrl.PerformLoad()

        depotGarantieCtrl.CurrentDepotGarantie = tmpDepotGarantie
        depotGarantieCtrl.ShowDepotGarantie()
        Using dlg As New FrmContainer(depotGarantieCtrl)
        If dlg.ShowDialog = DialogResult.OK Then
            depotGarantieCtrl.updateDepotGarantie()
            tmpDepotGarantie = depotGarantieCtrl.CurrentDepotGarantie
            Try
                svc.UpdateDepotGarantie(tmpDepotGarantie)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowDepotGaranties()
                Throw
            End Try
            DataGridView1.Refresh()
        End If
        End Using

    End Sub

    Public Sub Supprimer(ByVal tmpDepotGarantie As DepotGarantie)
        ' The confirmation defaults to No (Button2). The service delete runs before the list
        ' removal, so a failed delete keeps the row in the grid.
        Dim msg As String = _
            [String].Format("Confirmez-vous la suppression de la DepotGarantie sélectionnée ({0})?", tmpDepotGarantie.IdDepotGarantie)

        Dim resp As DialogResult = MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If resp = Windows.Forms.DialogResult.Yes Then
            svc.DeleteDepotGarantie(tmpDepotGarantie)
            m_DepotGaranties.Remove(tmpDepotGarantie)
        End If
    End Sub


    ''' <summary>
    ''' Sets up a text column with centred cells, sized to fit all cell contents.
    ''' CreateCheckBoxColumn applies the same settings to a check box column.
    ''' </summary>
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, _
                                 ByVal boundProperty As String) As DataGridViewTextBoxColumn
        Dim col As New DataGridViewTextBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

    Private Function CreateCheckBoxColumn(ByVal name As String, ByVal headerText As String, _
                                    ByVal boundProperty As String) As DataGridViewCheckBoxColumn
        Dim col As New DataGridViewCheckBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

    Dim colIdDepotGarantie As DataGridViewTextBoxColumn
    Dim colDepotGarantieRendu As DataGridViewCheckBoxColumn
    Dim colDateRenduDepotGarantie As DataGridViewTextBoxColumn
    Dim colMontant As DataGridViewTextBoxColumn
    Dim colTypeDepotGarantie As DataGridViewTextBoxColumn
    Dim colRemarque As DataGridViewTextBoxColumn

    Public Sub CreateColumns()
        colIdDepotGarantie = CreateColumn("colIdDepotGarantie", "Id DepotGarantie", "IdDepotGarantie")
        colDepotGarantieRendu = CreateCheckBoxColumn("colDepotGarantieRendu", "DepotGarantie rendu", "DepotGarantieRendu")
        colDateRenduDepotGarantie = CreateColumn("colDateRenduDepotGarantie", "Date rendu DepotGarantie", "DateRenduDepotGarantie")
        colMontant = CreateColumn("colMontant", "Montant", "Montant")
        ' The empty property name leaves this column unbound. DataGridView_CellValueNeeded
        ' supplies its text from TypeDepotGarantie.
        colTypeDepotGarantie = CreateColumn("colTypeDepotGarantie", "Type DepotGarantie", "")

        colRemarque = CreateColumn("colRemarque", "Remarque", "Remarque")
        ' Fill makes Remarque take the width left over by the auto-sized columns.
        colRemarque.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        ' The rendu flag is shown but cannot be ticked in the grid.
        colDepotGarantieRendu.ReadOnly = True


        ' Array order is display order: type first, Remarque last.
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colTypeDepotGarantie, colMontant, _
            colDepotGarantieRendu, colDateRenduDepotGarantie, _
            colRemarque})
    End Sub

    Public Sub ShowDepotGaranties()
        ' Each call fetches the full list and replaces the data source. Objects from an earlier
        ' list are no longer shown once this runs.
        m_DepotGaranties = New SortableBindingList(Of DepotGarantie)(svc.GetDepotGarantieList())
        DataGridView1.DataSource = m_DepotGaranties
    End Sub

    Private Function GetSelectedDepotGarantie() As DepotGarantie
        ' Only exactly one selected row counts. No selection, several selected rows, or a row
        ' without a bound item, such as the new-row placeholder, all return Nothing.
        If (DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1) Then
            Dim selRow As DataGridViewRow = DataGridView1.SelectedRows(0)
            If (selRow.DataBoundItem IsNot Nothing) Then
                Return DirectCast(selRow.DataBoundItem, DepotGarantie)
            End If
        End If
        Return Nothing
    End Function

    Private Sub DataGridView_CellValueNeeded(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) _
                Handles DataGridView1.CellValueNeeded

        Try
            ' Acts only for the unbound type column. The guards skip row indexes past the grid's
            ' rows and rows not bound to a DepotGarantie.
            If e.ColumnIndex = colTypeDepotGarantie.Index Then
                ' Ensure that the row and column index are sane
                If (DataGridView1.Rows.Count <= e.RowIndex) Then Exit Sub

                ' Ensure the value being asked for is in our datasource list
                If Not (TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is DepotGarantie) Then
                    Exit Sub
                End If

                Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                ' TypeDepotGarantie is held as a Short and cast to CautionTypeEnum to look up its
                ' label. Any failure is shown with the full exception text.
                Dim DepotGarantieType As Short = DirectCast(row.DataBoundItem, DepotGarantie).TypeDepotGarantie
                e.Value = CautionTypeEnumTools.GetLibelle(CType(DepotGarantieType, CautionTypeEnum))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub DataGridView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles DataGridView1.DoubleClick
        Try
            ' Shows a wait cursor around the same edit path as btnModifier.
            Cursor.Current = Cursors.WaitCursor
            Dim tmp As DepotGarantie = GetSelectedDepotGarantie()
            If tmp IsNot Nothing Then
                Modifier(tmp)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As System.Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' Uses the same single-row rule as GetSelectedDepotGarantie, so the edit and delete
        ' buttons are enabled only when one row is selected.
        If (DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1) Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

#Region "Interface IContainable"
    ''' <summary>
    ''' Returns True without any check; PerformClosing does the same.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True

    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new ContainableProperties is built on each read with the current TitreFormulaire,
            ' so the title must be set before the container reads it.
            Dim tmp As New ContainableProperties
            With tmp
                .AffichageBoutonFermer = True
                .Title = m_TitreFormulaire
            End With
            Return tmp
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            ' Returns the same instance on every read, so handlers attached to it stay attached.
            Return myEvents
        End Get
    End Property
#End Region

End Class
