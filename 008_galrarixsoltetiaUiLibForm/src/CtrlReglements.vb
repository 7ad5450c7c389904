' A WinForms control that lists payments in a grid and lets the user add, edit or delete them
' through a modal dialog hosting a CtrlReglement. ShowReglements must run before Ajouter or
' Supprimer, because they add to and remove from the binding list it creates. After each add, edit
' or delete, the helper posts or deletes the payment, and the invoice header's remaining balance
' is recomputed from every payment stored for that invoice. The invoice and amount cells have no
' bound property and are filled by the CellValueNeeded handler. The invoice headers used for
' display are loaded once, in the constructor.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports System.Windows.Forms

Public Class CtrlReglements
    Implements IContainable

    Private colIdReglement As DataGridViewTextBoxColumn
    Private colIdModeReglement As DataGridViewTextBoxColumn
    Private colIdFactEntete As DataGridViewTextBoxColumn
    Private colLibelle As DataGridViewTextBoxColumn
    Private colDateReglement As DataGridViewTextBoxColumn
    Private colMontant As DataGridViewTextBoxColumn
    Private colEstPointer As DataGridViewCheckBoxColumn

    Private myEvents As New ContainableEvents
    Private m_Reglements As BindingList(Of Reglement)
    Private m_ModeReglements As ModeReglementList
    Private m_FactEntetes As FactEntete2018List


    Private m_svcFact2018 As IServiceFacture2018
    Private m_helperFact2018 As New Facture2018Helper
    Private m_TitreFormulaire As String
    Private m_AppContext As ParametrageGeneral

    Public Sub New()
        InitializeComponent()
        m_svcFact2018 = ServiceFactory.CreateServiceFacture2018
        ' Invoice headers are read once here. The grid's invoice column looks numbers up in this
        ' snapshot, so a header created later shows as its raw id until the control is rebuilt.
        m_FactEntetes = m_svcFact2018.GetFactEntete2018List
        m_ModeReglements = m_svcFact2018.GetModeReglementList
        m_svcFact2018 = ServiceFactory.CreateServiceFacture2018


        ' With auto-generation off, the grid shows only the columns added in CreateColumns,
        ' whatever properties Reglement exposes.
        DataGridView1.AutoGenerateColumns = False
        ' Header visual styles are turned off so the grid's own header styles can take effect
        ' instead of the system theme.
        DataGridView1.EnableHeadersVisualStyles = False
        'Coloration des lignes en alternance (pour lisibilité)
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        CreateColumns()

    End Sub
    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
            ' The helper keeps its own copy of the context, so this setter pushes each new value
            ' to it.
            m_helperFact2018.AppContext = m_AppContext
        End Set
    End Property
    ''' <summary>
    ''' Each button handler catches any exception and shows its message in a box titled with the
    ''' operation name, so a failure does not escape the click event.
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
            Dim reglementSelected As Reglement = GetSelectedReglement()
            If reglementSelected IsNot Nothing Then
                Modifier(reglementSelected)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim reglementSelected As Reglement = GetSelectedReglement()
            If reglementSelected IsNot Nothing Then
                Supprimer(reglementSelected)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Opens an empty payment dialog. On OK it stores the payment, posts it to accounting, updates
    ''' the invoice balance and appends it to the grid. Cancel leaves both the store and the grid
    ''' untouched.
    ''' </summary>
    Public Sub Ajouter()
        Dim tmpCtrl As New CtrlReglement
        tmpCtrl.PerformLoad()
        Using tmpForm As New FrmContainer(tmpCtrl)
        Dim tmpExitStatus As DialogResult = tmpForm.ShowDialog()
        If tmpExitStatus = Windows.Forms.DialogResult.OK Then
            tmpCtrl.updateReglement()
            Dim tmpReglement As Reglement = tmpCtrl.CurrentReglement
            ' InsertReglement hands back the new id, which the payment takes before it is posted
            ' and added to the grid.
            tmpReglement.IdReglement = m_svcFact2018.InsertReglement(tmpReglement)
            ' The helper reports posting problems through this ByRef string. A non-empty message
            ' is only displayed, and the insert above stays in place.
            Dim tmpMsgErreur As String = ""
            m_helperFact2018.IntegrerReglementEnCompta(tmpReglement, tmpMsgErreur)
            If "" <> tmpMsgErreur Then
                MessageBox.Show(tmpMsgErreur)
            End If
            Dim fact As Facture2018 = m_helperFact2018.GetFactureCompleteByIdEntete(tmpReglement.IdFactEntete)
            ' The balance is updated only when the invoice exists and has a positive id; otherwise
            ' the payment is kept without touching any header.
            If fact IsNot Nothing AndAlso fact.FactEntete.Id > 0 Then
                ' The insert runs first, so the new payment is already counted. For example, an
                ' invoice of 500 with stored payments of 200 and 150 gets 500 - 350 = 150
                ' remaining.
                fact.FactEntete.RestantARegler = fact.FactEntete.MontantFacture - GetReglementDejaVerser(fact.FactEntete)
                m_svcFact2018.UpdateFactEntete(fact.FactEntete)
            End If
            m_Reglements.Add(tmpReglement)
        End If
        End Using

    End Sub
    ''' <summary>
    ''' Edits the payment object that the grid row is bound to. The dialog is filled from it before
    ''' showing, and on OK the store, the accounting posting and the invoice balance are updated in
    ''' that order.
    ''' </summary>
    Public Sub Modifier(ByVal tmpReglement As Reglement)
        Dim tmpCtrl As New CtrlReglement
        Dim curMontant As Decimal = tmpReglement.Montant
        tmpCtrl.PerformLoad()
        ' EstUpdate and CurrentReglement are set before ShowReglement so that the dialog opens in
        ' edit mode with the existing values displayed.
        tmpCtrl.EstUpdate = True
        tmpCtrl.CurrentReglement = tmpReglement
        tmpCtrl.ShowReglement()
        Using tmpForm As New FrmContainer(tmpCtrl)
        Dim tmpExitStatus As DialogResult = tmpForm.ShowDialog()
        If tmpExitStatus = Windows.Forms.DialogResult.OK Then
            tmpCtrl.updateReglement()
            tmpReglement = tmpCtrl.CurrentReglement
            Try
                m_svcFact2018.UpdateReglement(tmpReglement)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowReglements()
                Throw
            End Try

            ' Posting happens only after UpdateReglement succeeds, because a failure there
            ' rethrows and skips the rest of this block.
            Dim tmpMsgErreur As String = ""
            m_helperFact2018.IntegrerReglementEnCompta(tmpReglement, tmpMsgErreur)
            If "" <> tmpMsgErreur Then
                MessageBox.Show(tmpMsgErreur)
            End If
            Dim fact As Facture2018 = m_helperFact2018.GetFactureCompleteByIdEntete(tmpReglement.IdFactEntete)
            If fact IsNot Nothing AndAlso fact.FactEntete.Id > 0 Then
                ' Because the update has already been saved, the recomputed total includes the
                ' payment's new amount.
                fact.FactEntete.RestantARegler = fact.FactEntete.MontantFacture - GetReglementDejaVerser(fact.FactEntete)
                m_svcFact2018.UpdateFactEntete(fact.FactEntete)
            End If
            ' The row's item was changed in place rather than through the list, so the grid is
            ' repainted to show the new values.
            DataGridView1.Refresh()
        End If
        End Using
    End Sub
    Public Sub Supprimer(ByVal tmpReglement As Reglement)
        ' Nothing is passed when no single row is selected, and in that case the method returns
        ' before asking anything.
        If tmpReglement Is Nothing Then Exit Sub
        Dim msg As String
        msg = String.Format("Confirmez-vous la suppression du journal sélectionné ({0})?", tmpReglement.Libelle)
        ' The default button is No, so pressing Enter does not delete.
        If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Try
                Dim tmpMsgDiag As New System.Text.StringBuilder
                Dim tmpSortieDiag As String
                ' The helper decides whether deletion is allowed and appends its reasons to
                ' tmpMsgDiag. When deletion is refused, those reasons are shown under a fixed
                ' heading and nothing is changed.
                Dim OkSuppression As Boolean = m_helperFact2018.CheckIfSuppressionReglementPossible(tmpReglement, tmpMsgDiag)
                If Not OkSuppression Then
                    tmpSortieDiag = "Suppression impossible ou interdite: " & Environment.NewLine
                    If tmpMsgDiag.Length > 0 Then
                        tmpSortieDiag &= Environment.NewLine
                        tmpSortieDiag &= tmpMsgDiag.ToString()
                    End If
                    MessageBox.Show(tmpSortieDiag, "Suppression impossible", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Else
                    ' The payment is deleted before the balance is recomputed, so the deleted
                    ' amount is no longer counted. Its IdFactEntete is still readable after
                    ' removal because the object itself is kept.
                    m_helperFact2018.DeleteReglement(tmpReglement.IdReglement)
                    m_Reglements.Remove(tmpReglement)
                    Dim fact As Facture2018 = m_helperFact2018.GetFactureCompleteByIdEntete(tmpReglement.IdFactEntete)
                    If fact IsNot Nothing AndAlso fact.FactEntete.Id > 0 Then
                        fact.FactEntete.RestantARegler = fact.FactEntete.MontantFacture - GetReglementDejaVerser(fact.FactEntete)
                        m_svcFact2018.UpdateFactEntete(fact.FactEntete)
                    End If

                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Builds a centred text column sized to its content. An empty boundProperty leaves the column
    ''' unbound, and DataGridView_CellValueNeeded supplies the cells for the invoice and amount
    ''' columns.
    ''' </summary>
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
        Dim col As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function
    ''' <summary>
    ''' This is the same setup as CreateColumn, but for a check box column bound to a boolean
    ''' property.
    ''' </summary>
    Private Function CreateCheckBoxColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewCheckBoxColumn
        Dim col As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function
    Sub CreateColumns()
        colIdReglement = CreateColumn("colIdReglement", "n°", "IdReglement")
        colDateReglement = CreateColumn("colDateReglement", "Date", "DateReglementSeul")
        colIdFactEntete = CreateColumn("colIdFactEntete", "Facture", "")
        colIdModeReglement = CreateColumn("colIdModeReglement", "Mode Reglement", "")
        colLibelle = CreateColumn("colLibelle", "Libelle", "Libelle")
        colMontant = CreateColumn("colMontant", "Montant", "")
        colEstPointer = CreateCheckBoxColumn("colEstPointer", "Est Pointé", "EstPointer")

        ' The label column takes whatever width the auto-sized columns leave free, while amount
        ' and date keep a floor of 80 pixels.
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colMontant.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        colMontant.MinimumWidth = 80
        colDateReglement.MinimumWidth = 80


        ' The order given to AddRange is the display order: number, label, invoice, date, amount,
        ' pointed.
        DataGridView1.Columns.AddRange(colIdReglement, colLibelle, colIdFactEntete, colDateReglement, colMontant, colEstPointer)
    End Sub
    Public Sub ShowReglements()

        ' Each call replaces the list with a fresh load from the service. Objects from the
        ' previous list are no longer tied to the grid, and the list this control adds to and
        ' removes from changes with them.
        m_Reglements = New SortableBindingList(Of Reglement)(m_svcFact2018.GetReglementList)
        DataGridView1.DataSource = m_Reglements
    End Sub
    Private Function GetSelectedReglement() As Reglement
        ' A payment is returned only when exactly one row is selected and that row has a bound
        ' item. Zero or several selected rows give Nothing, which matches the buttons being
        ' enabled only for a single selection.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim tmpRow As DataGridViewRow = DataGridView1.SelectedRows(0)
            If tmpRow.DataBoundItem IsNot Nothing Then
                Return CType(tmpRow.DataBoundItem, Reglement)
            End If
        End If
        Return Nothing
    End Function
    Private Sub DataGridView_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded
        Try
            ' The invoice column shows the header's NumFacture from the cached list and falls back
            ' to the raw IdFactEntete when no header matches. When the cache is empty, the cell
            ' value is left unset.
            If e.ColumnIndex = Me.colIdFactEntete.Index Then
                If DataGridView1.Rows(e.RowIndex).DataBoundItem IsNot Nothing AndAlso TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is Reglement _
                    AndAlso m_FactEntetes IsNot Nothing AndAlso m_FactEntetes.Count > 0 Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim idFactEntete As Integer = CType(row.DataBoundItem, Reglement).IdFactEntete
                    Dim fact As FactEntete2018 = m_FactEntetes.GetById(idFactEntete)
                    If fact IsNot Nothing Then
                        e.Value = fact.NumFacture
                    Else
                        e.Value = idFactEntete
                    End If
                End If
            End If
            If e.ColumnIndex = Me.colMontant.Index Then
                If DataGridView1.Rows(e.RowIndex).DataBoundItem IsNot Nothing AndAlso TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is Reglement Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim montant As Decimal = CType(row.DataBoundItem, Reglement).Montant
                    ' Both branches give two decimals in the current culture's format, so 12.5
                    ' shows as "12.50" (or "12,50" under a French culture) and zero shows as
                    ' "0.00".
                    If montant <> 0 Then
                        e.Value = Format(montant, "0.00")
                    Else
                        e.Value = Format(0, "0.00")
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click opens the same edit dialog as the Modifier button, for the single selected
    ''' row only.
    ''' </summary>
    Private Sub DataGridView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim reglementSelected As Reglement = GetSelectedReglement()
            If reglementSelected IsNot Nothing Then
                Modifier(reglementSelected)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Edit and delete are enabled only while exactly one row is selected, which is the same
    ''' condition GetSelectedReglement uses.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Both container callbacks always return True, so this control does no validation of its own
    ''' when the container confirms or closes.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new properties object is built on each read, so the title it carries is whatever
            ' TitreFormulaire holds at that moment.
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
    ''' <summary>
    ''' retourne le montant cumule des reglements effectues
    ''' </summary>
    ''' <param name="_fe">PAS de controles de coherence</param>
    ''' <returns>0 en sortie en cas de probleme, valeur du montant sinon</returns>
    Private Function GetReglementDejaVerser(ByVal _fe As FactEntete2018) As Decimal
        ' The total is computed by asking the service for every payment filtered on this header's
        ' id and summing their amounts. For example, payments of 100 and 40.50 give 140.50, and a
        ' header with no payments gives 0.
        Dim retour As Decimal = 0
        If _fe Is Nothing Then Return retour
        If _fe.Id < 1 Then Return retour

        Dim tmpFiltre As New ReglementFiltre
        tmpFiltre.IdFactEntete = _fe.Id

        Dim regList As ReglementList = m_svcFact2018.GetReglementListByFiltre(tmpFiltre)
        If regList Is Nothing OrElse regList.Count <= 0 Then
            Return retour
        End If
        For Each reg As Reglement In regList
            retour += reg.Montant
        Next
        Return retour
    End Function
End Class
