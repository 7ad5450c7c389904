' Lists JourFerie records in DataGridView1 and adds, edits or deletes them through the
' IServiceJourFerie that the constructor obtains from ServiceFactory. ShowJourFeries fetches the
' list into the BindingList m_JourFeries and binds it to the grid. Ajouter and Supprimer change
' that same BindingList, so ShowJourFeries must run before them. Ajouter and Modifier open a
' CtrlJourFerie inside a modal FrmContainer and call the service only when the dialog returns OK.
' The grid runs in virtual mode so the unbound date column is filled by CellValueNeeded, and edit
' and delete are enabled only while exactly one row is selected.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd

Public Class CtrlJourFeries
    Implements IContainable

#Region "binding"

    ''' <summary>
    ''' Set as the grid's DataSource; Add and Remove on it change the displayed rows.
    ''' </summary>
    Dim m_JourFeries As BindingList(Of JourFerie)

#End Region

#Region "Services"

    Dim svcJourFerie As ServiceStd.IServiceJourFerie

#End Region

    ''' <summary>
    ''' Handed to each CtrlJourFerie created by Ajouter and Modifier.
    ''' </summary>
    Dim m_AppContext As CoreStd.ParametrageGeneral
    Property AppContext As CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As CoreStd.ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    Public Sub PerformLoad()
    End Sub


    Public Sub New()
        InitializeComponent()
        svcJourFerie = ServiceStd.ServiceFactory.CreateServiceJourFerie

        ' Without this the grid would add a column for every public property of JourFerie, next to
        ' the ones from CreateColumns.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' The date column is unbound so that CellValueNeeded can show " - " for an empty date.
        DataGridView1.VirtualMode = True

        CreateColumns()
    End Sub


#Region "Create columns"

    Dim colId As DataGridViewTextBoxColumn
    Dim colLibelle As DataGridViewTextBoxColumn
    Dim colDateJourFerie As DataGridViewTextBoxColumn
    Dim colNumJourFerieDansAnnee As DataGridViewTextBoxColumn

    ''' <summary>
    ''' The three button handlers show any exception from the service or the dialog in a message box
    ''' titled with the action, so the control stays usable.
    ''' </summary>
    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try
            Dim tmpJourFerie As JourFerie = GetSelectedJourFerie()
            If tmpJourFerie IsNot Nothing Then
                Modifier(tmpJourFerie)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmpJourFerie As JourFerie = GetSelectedJourFerie()
            If tmpJourFerie IsNot Nothing Then
                Supprimer(tmpJourFerie)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Opens an empty CtrlJourFerie; nothing is written unless the dialog returns OK, and
    ''' updateJourFerie is called before CurrentJourFerie is read.
    ''' </summary>
    Public Sub Ajouter()

        Dim ctrlDetail As New CtrlJourFerie
        ctrlDetail.AppContext = m_AppContext
        ctrlDetail.PerformLoad()

        Using frmCont As New FrmContainer(ctrlDetail)
        If frmCont.ShowDialog = DialogResult.OK Then
            ctrlDetail.updateJourFerie()
            Dim tmpJourFerie As JourFerie = ctrlDetail.CurrentJourFerie

            ' The id returned by the insert is stored on the object before it joins the bound
            ' list, so the new row carries the store's id.
            tmpJourFerie.Id = svcJourFerie.InsertJourFerie(tmpJourFerie)
            m_JourFeries.Add(tmpJourFerie)
        End If
        End Using


    End Sub
    ''' <summary>
    ''' CurrentJourFerie and AppContext are set on the detail control before PerformLoad and
    ''' ShowJourFerie run.
    ''' </summary>
    Public Sub Modifier(ByVal tmpJourFerie As JourFerie)

        Dim ctrlDetail As New CtrlJourFerie
        ctrlDetail.AppContext = m_AppContext
        ctrlDetail.CurrentJourFerie = tmpJourFerie
        ctrlDetail.PerformLoad()
        ctrlDetail.ShowJourFerie()

        Using frmCont As New FrmContainer(ctrlDetail)
        If frmCont.ShowDialog = DialogResult.OK Then
            ctrlDetail.updateJourFerie()

            tmpJourFerie = ctrlDetail.CurrentJourFerie
            Try
                svcJourFerie.UpdateJourFerie(tmpJourFerie)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowJourFeries()
                Throw
            End Try
            ' Repaints the grid so the edited row shows its new values; the bound list itself is
            ' not replaced.
            DataGridView1.Refresh()
        End If
        End Using

    End Sub
    Public Sub Supprimer(ByVal tmpJourFerie As JourFerie)

        ' The default button is No (Button2), so pressing Enter cancels the deletion.
        Dim strMessage As String = String.Format("Confirmez-vous la suppression de l'JourFerie sélectionné ({0})?", tmpJourFerie.Libelle)
        If MessageBox.Show(strMessage, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' The row leaves the bound list only after DeleteJourFerie returns; if it throws, the
            ' caller's handler shows the error and the grid keeps the row.
            svcJourFerie.DeleteJourFerie(tmpJourFerie)

            m_JourFeries.Remove(tmpJourFerie)
        End If

    End Sub

    ''' <summary>
    ''' DataPropertyName ties the column to a JourFerie property for data binding; an empty string
    ''' leaves the column unbound.
    ''' </summary>
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
        Dim col As New DataGridViewTextBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function
    Public Sub CreateColumns()

        colId = CreateColumn("colIdJourFerie", "Id", "id")
        colLibelle = CreateColumn("colIdLibelle", "Libellé", "Libelle")
        ' Left unbound so its cells are filled by DataGridView_CellValueNeeded.
        colDateJourFerie = CreateColumn("colDateJourFerie", "Date", "")
        colNumJourFerieDansAnnee = CreateColumn("colNumJourFerieDansAnnee", "NumJourFerieDansAnnee", "NumJourFerieDansAnnee")

        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' The grid shows the date column first, then Libellé, which fills the remaining width.
        DataGridView1.Columns.AddRange( _
            colDateJourFerie, _
            colLibelle _
        )
    End Sub
    Private Function CreateCheckBoxColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewCheckBoxColumn
        Dim col As New DataGridViewCheckBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

#End Region

    ''' <summary>
    ''' Each call fetches the whole list from the service and rebinds, which resets the rows to the
    ''' store's state; Modifier relies on this after a failed update.
    ''' </summary>
    Public Sub ShowJourFeries()
        m_JourFeries = New BindingList(Of JourFerie)(svcJourFerie.GetJourFerieList())
        DataGridView1.DataSource = m_JourFeries
    End Sub

    ''' <summary>
    ''' Returns Nothing unless exactly one row is selected and that row has a bound JourFerie, so
    ''' callers check for Nothing.
    ''' </summary>
    Private Function GetSelectedJourFerie() As JourFerie
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim dgvRow As DataGridViewRow = DataGridView1.SelectedRows(0)
            If dgvRow.DataBoundItem IsNot Nothing Then
                Return CType(dgvRow.DataBoundItem, JourFerie)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' A double-click is a shortcut for Modifier on the selected row, with the wait cursor set
    ''' before the dialog opens.
    ''' </summary>
    Private Sub DataGridView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim tmpJourFerie As JourFerie = GetSelectedJourFerie()
            If Not tmpJourFerie Is Nothing Then
                Modifier(tmpJourFerie)
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Edit and delete need a single target, which matches the one-row rule in
    ''' GetSelectedJourFerie.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' In virtual mode this is raised for unbound cells; only the date column is handled, and other
    ''' cells keep their default.
    ''' </summary>
    Private Sub DataGridView_CellValueNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded

        Try
            If e.ColumnIndex = colDateJourFerie.Index Then

                If TypeOf (DataGridView1.Rows(e.RowIndex).DataBoundItem) Is JourFerie Then
                    Dim dgvRow As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim coordStartDate As DateTime = CType(dgvRow.DataBoundItem, JourFerie).DateJourFerie
                    ' The string is converted to a date for the comparison. Both DateTime.MinValue
                    ' and the 1900-01-01 value show " - "; any other date is shown as the DateTime
                    ' value, formatted by the cell style.
                    If coordStartDate = DateTime.MinValue OrElse coordStartDate = "1900-01-01" Then
                        e.Value = " - "
                    Else
                        e.Value = coordStartDate
                    End If
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

#Region "Implémentation IContainable"

    ''' <summary>
    ''' PerformOK and PerformClosing both return True without checks, since each change is sent to
    ''' the service as soon as its dialog is confirmed.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing

        Return True
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim myProperties As New ContainableProperties
            myProperties.AffichageBoutonFermer = True
            myProperties.Title = "Gestion des Jours Feriés..."
            myProperties.AffichageBoutonFermer = True
            Return myProperties
        End Get
    End Property

    Dim myEvents As New ContainableEvents
    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

#End Region


End Class
