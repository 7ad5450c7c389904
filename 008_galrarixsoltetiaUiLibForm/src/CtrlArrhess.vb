' Shows a grid of Arrhes records fetched from an IServiceArrhes and lets the user add, edit and
' delete them through a modal FrmContainer that hosts a CtrlArrhes editor. The buttons and a
' double-click on the grid find the single selected row and pass it to Ajouter, Modifier or
' Supprimer. Each of those calls the service first and then updates the bound list m_Arrhess, so
' the grid follows without a full reload. ShowArrhess must run before Ajouter or Supprimer,
' because m_Arrhess stays Nothing until it does. Through IContainable, a host can show the control
' with a close button and the title set in TitreFormulaire.
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlArrhess
    Implements IContainable
    ''' <summary>
    ''' A single instance is created with the control, and CustomEvents hands out this same object
    ''' on every read.
    ''' </summary>
    Private myEvents As New ContainableEvents
    ''' <summary>
    ''' This is the grid's DataSource, so adding or removing items here adds or removes rows on
    ''' screen.
    ''' </summary>
    Private m_Arrhess As BindingList(Of Arrhes)
    Private svc As IServiceArrhes
    Private m_TitreFormulaire As String

    Public Sub New()
        Me.InitializeComponent()

        Me.svc = ServiceFactory.CreateServiceArrhes
        ' Keeping this off means that only the columns from CreateColumns appear once DataSource
        ' is set.
        DataGridView1.AutoGenerateColumns = False
        ' Turning this off lets the grid's own header styles take effect instead of the system
        ' theme.
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Drawing.Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Drawing.Color.Beige

        Me.CreateColumns()
    End Sub

    Public Property TitreFormulaire() As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(ByVal value As String)
            m_TitreFormulaire = value
        End Set
    End Property

#Region " Handles Controls' Events "
    Private Sub btnAjouter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAjouter.Click
        Try
            Me.Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModifier.Click
        Try
            Dim item As Arrhes = Me.GetSelectedArrhes
            If Not (item Is Nothing) Then
                Me.Modifier(item)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSupprimer.Click
        Try
            Dim item As Arrhes = Me.GetSelectedArrhes
            If Not (item Is Nothing) Then
                Me.Supprimer(item)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " Handles Actions "
    Public Sub Ajouter()
        Dim tmpCtrlArrhes As New CtrlArrhes()
        ' The editor is loaded before it is placed in the dialog, in the same order Modifier uses.
        tmpCtrlArrhes.PerformLoad()
        Using frmAjouter As New FrmContainer(tmpCtrlArrhes)
        If (frmAjouter.ShowDialog = DialogResult.OK) Then
            ' The dialog values are copied into the editor's record before CurrentArrhes is read.
            tmpCtrlArrhes.updateArrhes()
            Dim tmpArrhes = tmpCtrlArrhes.CurrentArrhes
            ' The id is the one the insert gave the new row.
            tmpArrhes.IdArrhes = Me.svc.InsertArrhes(tmpArrhes)
            ' The item goes into the grid only after the insert succeeds; if InsertArrhes throws,
            ' the list is left unchanged.
            Me.m_Arrhess.Add(tmpArrhes)
        End If
        End Using
    End Sub

    Public Sub Modifier(ByVal tmpArrhes As Arrhes)

        Dim tmpCtrlArrhes As New CtrlArrhes()
        tmpCtrlArrhes.PerformLoad()
        tmpCtrlArrhes.CurrentArrhes = tmpArrhes
        tmpCtrlArrhes.ShowArrhes()
        Using frmModifier As New FrmContainer(tmpCtrlArrhes)
        If (frmModifier.ShowDialog = DialogResult.OK) Then
            tmpCtrlArrhes.updateArrhes()
            tmpArrhes = tmpCtrlArrhes.CurrentArrhes
            Try
                Me.svc.UpdateArrhes(tmpArrhes)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowArrhess()
                ' The rethrow lets the calling handler show the error message after the grid has
                ' been reloaded.
                Throw
            End Try
            ' The edited item did not change the list itself, so the grid is redrawn to show the
            ' new values.
            DataGridView1.Refresh()
        End If
        End Using
    End Sub

    Public Sub Supprimer(ByVal tmpArrhes As Arrhes)

        Dim msg As String = String.Format("Confirmez-vous la suppression de la Arrhes sélectionnée ({0})?", tmpArrhes.IdArrhes)
        ' Button2 makes No the default answer, so pressing Enter cancels the deletion.
        If (MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes) Then
            ' The store is deleted from first; if this throws, the row stays in the grid.
            Me.svc.DeleteArrhes(tmpArrhes)
            Me.m_Arrhess.Remove(tmpArrhes)
        End If
    End Sub
#End Region

#Region " Grid View "
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
        Dim col As New DataGridViewTextBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

    Private Function CreateCheckBoxColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewCheckBoxColumn
        Dim col As New DataGridViewCheckBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

    Private colIdArrhes As DataGridViewTextBoxColumn
    Private colArrhesRendu As DataGridViewCheckBoxColumn
    Private colDateRenduArrhes As DataGridViewTextBoxColumn
    Private colMontant As DataGridViewTextBoxColumn
    Private colTypeArrhes As DataGridViewTextBoxColumn
    Private colRemarque As DataGridViewTextBoxColumn


    Public Sub CreateColumns()
        colIdArrhes = Me.CreateColumn("colIdArrhes", "Id Arrhes", "IdArrhes")
        colArrhesRendu = CreateCheckBoxColumn("colArrhesRendu", "Arrhes rendu", "ArrhesRendu")
        colDateRenduArrhes = CreateColumn("colDateRenduArrhes", "Date rendu Arrhes", "DateRenduArrhes")
        colMontant = CreateColumn("colMontant", "Montant", "Montant")
        ' With an empty DataPropertyName the column is unbound, and its text comes from
        ' DataGridView_CellValueNeeded.
        colTypeArrhes = CreateColumn("colTypeArrhes", "Type Arrhes", "")
        colRemarque = CreateColumn("colRemarque", "Remarque", "Remarque")

        ' The Remarque column takes whatever width is left, while the others size to their
        ' content.
        colRemarque.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        colArrhesRendu.ReadOnly = True

        ' The order of this array sets the left-to-right order of the columns on screen.
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colTypeArrhes, colMontant, _
                                                                 colArrhesRendu, colDateRenduArrhes, _
                                                                 colRemarque})
    End Sub

    Public Sub ShowArrhess()
        ' Each call replaces the bound list with a fresh one from the service, which drops any
        ' in-memory state held by the old list.
        m_Arrhess = New SortableBindingList(Of Arrhes)(svc.GetArrhesList())
        DataGridView1.DataSource = m_Arrhess
    End Sub

    Private Function GetSelectedArrhes() As Arrhes
        ' Exactly one row must be selected; with zero or several rows this returns Nothing and
        ' callers do nothing. SelectionChanged uses the same rule to enable the buttons.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
            ' A row with no bound item, such as the new-row placeholder, gives Nothing.
            If Not row.DataBoundItem Is Nothing Then
                Return CType(row.DataBoundItem, Arrhes)
            End If
        End If
        Return Nothing
    End Function

    Private Sub DataGridView_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded
        Dim tmpArrhes As Arrhes
        Dim tmpRow As DataGridViewRow

        Try
            If e.ColumnIndex = Me.colTypeArrhes.Index Then
                If TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is Arrhes Then
                    tmpRow = Me.DataGridView1.Rows(e.RowIndex)
                    tmpArrhes = CType(tmpRow.DataBoundItem, Arrhes)
                    Dim typeCaution = tmpArrhes.TypeArrhes
                    ' The numeric TypeArrhes is cast to CautionTypeEnum, and that value's label is
                    ' shown in the type column.
                    e.Value = CautionTypeEnumTools.GetLibelle(CType(typeCaution, CautionTypeEnum))
                End If
            End If
        Catch ex As Exception
            ' The full exception text is shown, not just its message as the button handlers do.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    Private Sub DataGridView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim item As Arrhes = Me.GetSelectedArrhes
            If Not (item Is Nothing) Then
                ' A double-click takes the same path as the Modifier button.
                Me.Modifier(item)
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' Both buttons need a single target row, so they are enabled only when exactly one row is
        ' selected.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub
#End Region

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        ' Always returns True, so the host can accept without any check by this control.
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on each read, so the title reflects TitreFormulaire at the
            ' moment the host reads this property.
            Dim props As New ContainableProperties
            props.AffichageBoutonFermer = True
            props.Title = m_TitreFormulaire
            Return props
        End Get

    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
End Class
