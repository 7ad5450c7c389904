' A Windows Forms user control that lists cautions from a caution service in a grid and lets the
' user add, edit and delete them, each edit going through a CtrlCaution editor shown as a modal
' FrmContainer dialog. ShowCautions fills m_Cautions, the binding list that is the grid's data
' source. Ajouter, Modifier and Supprimer write to the service first and then bring the list or
' grid into line. m_Cautions is Nothing until ShowCautions runs, so it must be called before
' Ajouter or Supprimer touch the list. The control also implements IContainable, so a container
' can host it.
Option Explicit On
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlCautions
    Implements IContainable

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        svc = ServiceFactory.CreateServiceCaution
        ' AutoGenerateColumns is off, so binding m_Cautions shows only the columns built by
        ' CreateColumns and not one per property.
        With DataGridView1
            .AutoGenerateColumns = False
            .EnableHeadersVisualStyles = False
            .RowsDefaultCellStyle.BackColor = Color.Bisque
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        End With
        CreateColumns()

    End Sub

    ''' <summary>
    ''' A host reads this title through Properties.Title.
    ''' </summary>
    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    Private m_Cautions As System.ComponentModel.BindingList(Of Caution)
    Private svc As IserviceCaution
    Private m_TitreFormulaire As String

    ''' <summary>
    ''' The three button handlers catch any exception from the service or dialog and show it in a
    ''' message box titled with the operation.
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
            ' GetSelectedCaution returns Nothing unless exactly one bound row is selected, so with
            ' no selection or several the click does nothing.
            Dim tmpCaution As Caution = GetSelectedCaution()
            If tmpCaution IsNot Nothing Then
                Modifier(tmpCaution)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmpCaution As Caution = GetSelectedCaution()
            If tmpCaution IsNot Nothing Then
                Supprimer(tmpCaution)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Public Sub Ajouter()
        Dim formCaution As New CtrlCaution()
        formCaution.PerformLoad()
        ' The store and the list change only when the dialog closes with OK; Cancel leaves both
        ' untouched.
        Using containerForm As New FrmContainer(formCaution)
        If containerForm.ShowDialog = DialogResult.OK Then
            ' updateCaution runs before CurrentCaution is read, and that object is what gets
            ' inserted.
            formCaution.updateCaution()
            Dim newCaution As Caution = formCaution.CurrentCaution
            ' The id is the one the insert gave the new row, set before the row is added, so the
            ' new row carries it.
            newCaution.IdCaution = svc.InsertCaution(newCaution)
            ' Adding to the binding list shows the new row at once, without reloading from the
            ' service.
            m_Cautions.Add(newCaution)
        End If
        End Using

    End Sub

    Public Sub Modifier(tmpCaution As Caution)
        Dim formCaution As New CtrlCaution()
        formCaution.PerformLoad()
        ' The editor is given the caution taken from the selected row, and ShowCaution runs after
        ' it is assigned.
        formCaution.CurrentCaution = tmpCaution
        formCaution.ShowCaution()
        Using containerForm As New FrmContainer(formCaution)
        If containerForm.ShowDialog() = DialogResult.OK Then
            formCaution.updateCaution()
            tmpCaution = formCaution.CurrentCaution
            Try
                svc.UpdateCaution(tmpCaution)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowCautions()
                ' The rethrow reaches the caller, so a button click shows the message titled
                ' "Modifier" and a double-click shows ex.ToString().
                Throw
            End Try
            ' Refresh repaints the grid so the edited values appear in its rows.
            DataGridView1.Refresh()
        End If
        End Using
    End Sub

    Public Sub Supprimer(tmpCaution As Caution)
        Dim msg = $"Confirmez-vous la suppression de la Caution sélectionnée ({tmpCaution.IdCaution})?"
        ' Button2 (No) is the default, so pressing Enter does not delete.
        If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' The store is deleted from first; if DeleteCaution throws, Remove is skipped and the
            ' row stays in the grid.
            svc.DeleteCaution(tmpCaution)
            m_Cautions.Remove(tmpCaution)
        End If
    End Sub

    ''' <summary>
    ''' Builds a text column bound by DataPropertyName, sized to fit all its cells and centred.
    ''' </summary>
    Public Function CreateColumn(name As String, headerText As String, boundProperty As String) As DataGridViewTextBoxColumn
        Dim col = New DataGridViewTextBoxColumn()
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

    Private Function CreateCheckBoxColumn(name As String, headerText As String, boundProperty As String) As DataGridViewCheckBoxColumn
        Dim col = New DataGridViewCheckBoxColumn()
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function
    Public Sub CreateColumns()
        colIdCaution = CreateColumn("colIdCaution", "Id caution", "IdCaution")
        colCautionRendu = CreateCheckBoxColumn("colCautionRendu", "Caution rendu", "CautionRendu")
        colDateRenduCaution = CreateColumn("colDateRenduCaution", "Date rendu Caution", "DateRenduCaution")
        colMontant = CreateColumn("colMontant", "Montant", "Montant")
        ' This column has no bound property, so its cells get their text only from the
        ' CellValueNeeded handler.
        colTypeCaution = CreateColumn("colTypeCaution", "Type caution", "")
        colRemarque = CreateColumn("colRemarque", "Remarque", "Remarque")
        ' Remarque takes up whatever width the other, auto-sized columns leave.
        colRemarque.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        ' The tick box is read-only, so the returned flag changes only through the editor dialog.
        colCautionRendu.ReadOnly = True
        ' The order of this array sets the display order: type, amount, returned, return date,
        ' remark.
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colTypeCaution, colMontant, colCautionRendu,
                                                                 colDateRenduCaution, colRemarque})
    End Sub

    Private colIdCaution As DataGridViewTextBoxColumn
    Private colCautionRendu As DataGridViewCheckBoxColumn
    Private colDateRenduCaution As DataGridViewTextBoxColumn
    Private colMontant As DataGridViewTextBoxColumn
    Private colTypeCaution As DataGridViewTextBoxColumn
    Private colRemarque As DataGridViewTextBoxColumn


    Public Sub ShowCautions()
        ' Each call fetches a fresh list from the service and rebinds the grid, dropping the
        ' previous list and any unsaved state it held.
        m_Cautions = New SortableBindingList(Of Caution)(svc.GetCautionList())
        Me.DataGridView1.DataSource = m_Cautions
    End Sub
    Private Function GetSelectedCaution() As Caution
        ' Only a selection of exactly one row counts, matching the rule used to enable the edit
        ' and delete buttons.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim Row As DataGridViewRow = DataGridView1.SelectedRows(0)
            ' A selected row with no bound item yields Nothing rather than a failed cast.
            If Row.DataBoundItem IsNot Nothing Then Return CType(Row.DataBoundItem, Caution)
        End If

        Return Nothing
    End Function

#Region "Handlers"
    Private Sub DataGridView_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded
        Try

            ' Only the type column is filled here; the other columns take their values from
            ' binding.
            If e.ColumnIndex = colTypeCaution.Index Then

                If TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is Caution Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim rowCaution As Caution = CType(row.DataBoundItem, Caution)
                    ' The stored TypeCaution is cast to CautionTypeEnum, and CautionTypeEnumTools
                    ' turns it into the label shown in the cell.
                    Dim typeCautionLibelle As String = CautionTypeEnumTools.GetLibelle(CType(rowCaution.TypeCaution, CautionTypeEnum))

                    e.Value = typeCautionLibelle
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            ' A double-click opens the same edit dialog as the Modifier button, under a wait
            ' cursor.
            Cursor.Current = Cursors.WaitCursor

            Dim selectedCaution As Caution = GetSelectedCaution()
            If selectedCaution IsNot Nothing Then
                Modifier(selectedCaution)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString())

        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' The edit and delete buttons are enabled only when exactly one row is selected, so they
        ' match what GetSelectedCaution accepts.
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

    ''' <summary>
    ''' This control has no pending input to check, so it always lets the host accept or close.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new ContainableProperties is built on each read, asking for a close button and
            ' using the current TitreFormulaire.
            Dim props As New ContainableProperties()
            props.AffichageBoutonFermer = True
            props.Title = m_TitreFormulaire
            Return props
        End Get
    End Property


    ''' <summary>
    ''' One events object is created with the control and returned on every read, so handlers a host
    ''' attaches stay attached.
    ''' </summary>
    Private myEvents As New ContainableEvents()
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

#End Region

End Class
