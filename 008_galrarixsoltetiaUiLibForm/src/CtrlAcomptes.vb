' Lists deposits (Acompte) read from a service in a grid and lets the user add, edit or delete
' them through a modal FrmContainer that hosts a CtrlAcompte. ShowAcomptes fills m_Acomptes, and
' the grid rows are bound to it, so adding to or removing from that list updates the grid. Inserts
' and deletes go to the service before the list changes, so a service exception leaves the grid as
' it was. Implementing IContainable lets a host form show this control with the TitreFormulaire
' title and a close button.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlAcomptes
    Implements IContainable

    Private myEvents As New ContainableEvents
    ''' <summary>
    ''' Stays Nothing until ShowAcomptes runs, so Ajouter and Supprimer need ShowAcomptes to have
    ''' been called first.
    ''' </summary>
    Private m_Acomptes As System.ComponentModel.BindingList(Of Acompte)
    ''' <summary>
    ''' Obtained once in the constructor and used for every read, insert, update and delete.
    ''' </summary>
    Private svc As IServiceAcompte

    ''' <summary>
    ''' Passed to the host only through the Properties getter.
    ''' </summary>
    Private m_TitreFormulaire As String

    'Définition des colonnes pour la datagrid
    Private colIdAcompte As DataGridViewTextBoxColumn
    Private colAcompteRendu As DataGridViewCheckBoxColumn
    Private colDateRenduAcompte As DataGridViewTextBoxColumn
    Private colMontant As DataGridViewTextBoxColumn
    Private colTypeAcompte As DataGridViewTextBoxColumn
    Private colRemarque As DataGridViewTextBoxColumn

    ''' <summary>
    ''' AutoGenerateColumns is turned off before CreateColumns so that binding shows only the
    ''' hand-built columns and not one column per public property.
    ''' </summary>
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Service pour la lecture des acomptes
        svc = ServiceFactory.CreateServiceAcompte()

        ' Définition de la datagridview
        DataGridView1.AutoGenerateColumns = False

        ' définition de la couleur de fond de la datagridview
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Création des colonnes dans la datagridview
        CreateColumns()

    End Sub


    Public Property TitreFormulaire() As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(ByVal value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    Private Sub btnAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifier.Click
        Try
            Dim acpt = Me.GetSelectedAcompte
            If acpt IsNot Nothing Then
                Modifier(acpt)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupprimer.Click
        Try
            Dim acpt = Me.GetSelectedAcompte
            If acpt IsNot Nothing Then
                Supprimer(acpt)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' On Cancel neither the store nor the list is touched; on OK updateAcompte runs before
    ''' CurrentAcompte is read, and the Id returned by InsertAcompte is set before Add so the new
    ''' row shows it.
    ''' </summary>
    Public Sub Ajouter()
        Dim pCtrlAcompte As New CtrlAcompte
        pCtrlAcompte.PerformLoad()
        Using frm As New FrmContainer(pCtrlAcompte)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            pCtrlAcompte.updateAcompte()
            Dim tmpAcompte = pCtrlAcompte.CurrentAcompte
            ' Récupère le Id de l'acompte inséré
            tmpAcompte.IdAcompte = svc.InsertAcompte(tmpAcompte)
            m_Acomptes.Add(tmpAcompte)
        End If
        End Using
    End Sub

    ''' <summary>
    ''' CurrentAcompte must be set before PerformLoad and ShowAcompte, and the object passed in is
    ''' the same one bound to the grid row.
    ''' </summary>
    Public Sub Modifier(tmpAcompte As Acompte)
        Dim pCtrlAcompte As New CtrlAcompte
        pCtrlAcompte.CurrentAcompte = tmpAcompte
        pCtrlAcompte.PerformLoad()
        pCtrlAcompte.ShowAcompte()
        Using frm As New FrmContainer(pCtrlAcompte)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            pCtrlAcompte.updateAcompte()
            tmpAcompte = pCtrlAcompte.CurrentAcompte
            Try
                svc.UpdateAcompte(tmpAcompte)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowAcomptes()
                ' Rethrowing lets the calling button or double-click handler report the error
                ' after the reload.
                Throw
            End Try
            ' Repaints the grid so that the edited values appear in the existing row.
            DataGridView1.Refresh()
        End If
        End Using
    End Sub

    Public Sub Supprimer(tmpAcompte As Acompte)
        Dim msg As String = String.Format("Confirmez-vous la suppression de l'acompte sélectionnée ({0})?", tmpAcompte.IdAcompte)
        ' Button2 (No) is the default, so pressing Enter does not delete; a DeleteAcompte
        ' exception skips the Remove and keeps the row.
        If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            svc.DeleteAcompte(tmpAcompte)
            m_Acomptes.Remove(tmpAcompte)
        End If
    End Sub

    ''' <summary>
    ''' Text columns size to all their cells and centre their content.
    ''' </summary>
    Public Function CreateColumn(name As String, headerText As String, boundProperty As String) As DataGridViewTextBoxColumn
        Dim col As New DataGridViewTextBoxColumn()
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

    Private Function CreateCheckBoxColumn(name As String, headerText As String, boundProperty As String) As DataGridViewCheckBoxColumn
        Dim col As New DataGridViewCheckBoxColumn()
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

    Public Sub CreateColumns()
        colIdAcompte = CreateColumn("colIdAcompte", "Id Acompte", "IdAcompte")
        colAcompteRendu = CreateCheckBoxColumn("colAcompteRendu", "Acompte rendu", "AcompteRendu")
        colDateRenduAcompte = CreateColumn("colDateRenduAcompte", "Date rendu Acompte", "DateRenduAcompte")
        colMontant = CreateColumn("colMontant", "Montant", "Montant")
        ' The empty DataPropertyName leaves this column unbound; DataGridView_CellValueNeeded
        ' supplies its text.
        colTypeAcompte = CreateColumn("colTypeAcompte", "Type Acompte", "")
        colRemarque = CreateColumn("colRemarque", "Remarque", "Remarque")
        ' Remarque overrides the AllCells sizing to take the remaining width.
        colRemarque.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        ' Read-only, so clicking the box cannot toggle AcompteRendu on the bound item.
        colAcompteRendu.ReadOnly = True

        ' The array order sets the display order: type, amount, returned flag, return date,
        ' remark.
        DataGridView1.Columns.AddRange(New DataGridViewColumn() _
               {colTypeAcompte, colMontant, colAcompteRendu, colDateRenduAcompte, colRemarque})
    End Sub


    ''' <summary>
    ''' Each call builds a new list from the service and rebinds the grid, which discards any
    ''' unsaved state held in the previous list.
    ''' </summary>
    Public Sub ShowAcomptes()
        m_Acomptes = New SortableBindingList(Of Acompte)(svc.GetAcompteList())
        DataGridView1.DataSource = m_Acomptes
    End Sub

    ''' <summary>
    ''' Returns Nothing unless exactly one row is selected and that row has a bound item; for
    ''' example, zero or two selected rows, or the new-row placeholder, give Nothing, so callers do
    ''' nothing.
    ''' </summary>
    Private Function GetSelectedAcompte() As Acompte
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim selectedRow = DataGridView1.SelectedRows(0)
            If selectedRow.DataBoundItem IsNot Nothing Then
                Return CType(selectedRow.DataBoundItem, Acompte)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Converts the stored TypeAcompte to CautionTypeEnum and shows its label; rows without an
    ''' Acompte stay empty, and errors are shown in a message box rather than propagated.
    ''' </summary>
    Private Sub DataGridView_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) _
    Handles DataGridView1.CellValueNeeded

        Try
            If (e.ColumnIndex = colTypeAcompte.Index) Then
                If TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is Acompte Then
                    Dim dr As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    e.Value = CautionTypeEnumTools.GetLibelle(CType(CType(dr.DataBoundItem, Acompte).TypeAcompte, CautionTypeEnum))
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView_DoubleClick(sender As Object, e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            ' The wait cursor covers the dialog and the service update in Modifier.
            Cursor.Current = Cursors.WaitCursor
            Dim cpt As Acompte = GetSelectedAcompte()
            If cpt IsNot Nothing Then
                Modifier(cpt)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' Uses the same single-selected-row rule as GetSelectedAcompte, so the buttons are enabled
        ' only when they can act.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Always returns True because the list control has nothing of its own to validate.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' A new ContainableProperties object is built on every read, so it reflects the current title.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim props As New ContainableProperties
            props.AffichageBoutonFermer = True
            props.Title = m_TitreFormulaire
            Return props
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            ' Returns the same instance every time, so handlers attached by the host persist.
            Return myEvents
        End Get
    End Property
End Class
