' A user control that lists the complement invoice lines of one event and lets the user add, edit
' and delete them. Typing a numeric event number in txtNumEvt sets NumEvtLier and reloads the grid
' from the line service. Each action opens a CtrlLigneComplementFacture in a modal FrmContainer,
' saves through the service, then updates the bound list. Edits and deletes are also carried to
' the contract line whose IdLigneManuelle equals the line's NumLigne, but only when exactly one
' such line exists. The control implements IContainable so a container form can host it.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlLignesComplementFacture
    Implements IContainable

#Region "Variables"
    ''' <summary>
    ''' Created once and returned by CustomEvents, so every read gives the host the same instance.
    ''' </summary>
    Private myEvents As New ContainableEvents
    ''' <summary>
    ''' Grid data source, replaced on each reload; it stays Nothing until
    ''' ShowLigneComplementFactures first runs. Add and Remove on it update the grid without a
    ''' reload.
    ''' </summary>
    Private m_LigneComplementFactures As BindingList(Of LigneComplementFacture)
    Private svc As IServiceLigneComplementFacture
    Private svcFact2018 As IServiceFacture2018
    Private svcEvt As IServiceEvenement
    Private m_TitreFormulaire As String
    ''' <summary>
    ''' Event id used to load lines and preset on new lines; it is set from the text box only when
    ''' the text is numeric.
    ''' </summary>
    Private m_NumEvtLier As Integer = 0
#End Region


#Region "Methodes"
    ''' <summary>
    ''' Columns are built by hand, so the grid shows only the columns CreateColumns adds, in the
    ''' order it adds them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        svc = ServiceFactory.CreateServiceLigneComplementFacture()
        svcEvt = ServiceFactory.CreateServiceEvenement()
        svcFact2018 = ServiceFactory.CreateServiceFacture2018
        ' set DataGridView1 to autogenerate columns to false because we want control what columns shows from the DataGridView1
        DataGridView1.AutoGenerateColumns = False
        ' Turning off header visual styles lets the grid's own header styles apply instead of the
        ' system theme.
        DataGridView1.EnableHeadersVisualStyles = False
        ' Rows alternate between two background colours.
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        CreateColumns()
    End Sub

    ''' <summary>
    ''' Read only by Properties, which passes it to the host as the window title.
    ''' </summary>
    Public Property TitreFormulaire() As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(ByVal value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    ''' <summary>
    ''' The setter does not reload the grid; ShowLigneComplementFactures must be called after
    ''' changing it.
    ''' </summary>
    Public Property NumEvtLier() As Integer
        Get
            Return m_NumEvtLier
        End Get
        Set(ByVal value As Integer)
            m_NumEvtLier = value
        End Set
    End Property

    ''' <summary>
    ''' Any error from the action is shown in a message box captioned with the action's name.
    ''' </summary>
    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Modifier runs only when exactly one bound row is selected; otherwise the click does nothing.
    ''' </summary>
    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try
            Dim LigneComplementFactureSelectionne As LigneComplementFacture = GetSelectedLigneComplementFacture()
            If LigneComplementFactureSelectionne IsNot Nothing Then
                Modifier(LigneComplementFactureSelectionne)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim LigneComplementFactureSelectionne As LigneComplementFacture = GetSelectedLigneComplementFacture()
            If LigneComplementFactureSelectionne IsNot Nothing Then
                Supprimer(LigneComplementFactureSelectionne)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the text box, not NumEvtLier, against the event service; when valid, the new line
    ''' gets NumEvtLier as its event and is inserted after an OK in the dialog.
    ''' </summary>
    Public Sub Ajouter()

        If VerifieNumEvt() Then

            Dim ctrl As New CtrlLigneComplementFacture()
            ctrl.IdEvtLier = NumEvtLier
            ctrl.PerformLoad()


            ' display the LigneComplementFacture info form
            Using f As New FrmContainer(ctrl)
            ' Cancel discards the child control and nothing is saved.
            If f.ShowDialog() = DialogResult.OK Then
                ' user clicked on the OK button so let's call the update
                ctrl.updateLigneComplementFacture()


                Dim tmpLigneComplementFacture = ctrl.CurrentLigneComplementFacture
                ' The line number returned by the insert is stored before the item enters the
                ' list, so the grid shows it and Modifier and Supprimer can later find the
                ' contract line through NumLigne.
                tmpLigneComplementFacture.NumLigne = svc.InsertLigneComplementFacture(tmpLigneComplementFacture)
                m_LigneComplementFactures.Add(tmpLigneComplementFacture)

            End If
            End Using
        Else
            ' Three cases give three messages: empty text, non-numeric text, or a number for which
            ' no event with a positive id is found.
            If (txtNumEvt.Text = "") Then
                ErrorProvider1.SetError(txtNumEvt, "Le n° de l'évenement est manquant")
            ElseIf (Not IsNumeric(txtNumEvt.Text)) Then
                ErrorProvider1.SetError(txtNumEvt, "Le format du n° de l'évenement est incorrect")
            Else
                ErrorProvider1.SetError(txtNumEvt, "Le n° de l'évenement ne correspond à aucun évenement enregistré")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the edit dialog for the given line, saves it after OK, then copies the label, quantity
    ''' and amounts onto the single matching contract line.
    ''' </summary>
    Public Sub Modifier(ByVal tmpLigneComplementFacture As LigneComplementFacture)

        Dim ctrl As New CtrlLigneComplementFacture()
        ' The child control is loaded before the line is assigned and shown; unlike Ajouter,
        ' IdEvtLier is not set here.
        ctrl.PerformLoad()
        ctrl.CurrentLigneComplementFacture = tmpLigneComplementFacture
        ctrl.ShowLigneComplementFacture()
        ' display the tmpLigneComplementFacture info form
        Using f As New FrmContainer(ctrl)
        If f.ShowDialog() = DialogResult.OK Then
            ' user clicked on the OK button so let's call the update
            ctrl.updateLigneComplementFacture()

            tmpLigneComplementFacture = ctrl.CurrentLigneComplementFacture
            Try
                svc.UpdateLigneComplementFacture(tmpLigneComplementFacture)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowLigneComplementFactures()
                ' The reload happens first, then the error is rethrown to the caller's message
                ' box; the contract line is left untouched.
                Throw
            End Try

            ' Looks up contract lines linked to this line; zero or several matches skip the sync
            ' without any message.
            Dim ligneContratFiltre As New LigneContratFiltre
            ligneContratFiltre.IdLigneManuelle = tmpLigneComplementFacture.NumLigne
            Dim ligneContratList = svcFact2018.GetLigneContratListByFiltre(ligneContratFiltre)
            If Not ligneContratList Is Nothing AndAlso ligneContratList.Count = 1 Then
                ' Ids, discount percentage, VAT rate and line type come from the found contract
                ' line; label, quantity, unit amount and total come from the edited line.
                Dim tmpLigneContrat As New LigneContrat()
                tmpLigneContrat.IdEvt = ligneContratList.Item(0).IdEvt
                tmpLigneContrat.Id = ligneContratList.Item(0).Id
                tmpLigneContrat.IdFactEntete = ligneContratList.Item(0).IdFactEntete
                tmpLigneContrat.IdLigneManuelle = ligneContratList.Item(0).IdLigneManuelle
                tmpLigneContrat.IdMasterEvt = ligneContratList.Item(0).IdMasterEvt
                tmpLigneContrat.LibelleLigne = tmpLigneComplementFacture.Libelle
                tmpLigneContrat.PourcentageReduction = ligneContratList.Item(0).PourcentageReduction
                tmpLigneContrat.Quantite = tmpLigneComplementFacture.Qty
                tmpLigneContrat.TauxTva = ligneContratList.Item(0).TauxTva
                tmpLigneContrat.TypeLigne = ligneContratList.Item(0).TypeLigne
                ' Reductions are stored as negative amounts: MontantUnitaireHT 25 with
                ' EstReduction gives MontantUnitaire -25, and Qty 2 then gives TotalLigne -50.
                If tmpLigneComplementFacture.EstReduction Then
                    tmpLigneContrat.MontantUnitaire = Decimal.Subtract(0, tmpLigneComplementFacture.MontantUnitaireHT)
                Else
                    tmpLigneContrat.MontantUnitaire = tmpLigneComplementFacture.MontantUnitaireHT
                End If
                tmpLigneContrat.TotalLigne = Decimal.Multiply(tmpLigneComplementFacture.Qty, tmpLigneContrat.MontantUnitaire)
                svcFact2018.UpdateLigneContrat(tmpLigneContrat)
            End If
            ' Repaints the grid so the values changed on the bound item become visible.
            DataGridView1.Refresh()
        End If
        End Using


    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button. Then it deletes the line, deletes the
    ''' single linked contract line if there is one, and removes the item from the grid.
    ''' </summary>
    Public Sub Supprimer(ByVal tmpLigneComplementFacture As LigneComplementFacture)

        Dim msg As String = String.Format("Confirmez-vous la suppression de la LigneComplementFacture sélectionnée ({0})?", tmpLigneComplementFacture.Libelle)
        If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            svc.DeleteLigneComplementFacture(tmpLigneComplementFacture)

            ' The contract lookup runs after the delete and uses the NumLigne still held by the
            ' in-memory object.
            Dim ligneContratFiltre As New LigneContratFiltre
            ligneContratFiltre.IdLigneManuelle = tmpLigneComplementFacture.NumLigne
            Dim ligneContratList = svcFact2018.GetLigneContratListByFiltre(ligneContratFiltre)
            If Not ligneContratList Is Nothing AndAlso ligneContratList.Count = 1 Then
                svcFact2018.DeleteLigneContratById(ligneContratList.Item(0).Id)
            End If


            ' Removing from the bound list takes the row off the grid without reloading from the
            ' service.
            m_LigneComplementFactures.Remove(tmpLigneComplementFacture)
        End If


    End Sub

    ''' <summary>
    ''' Builds a centred text column sized to all its cells; DataPropertyName binds it to that
    ''' property of the item, and an empty name leaves it unbound.
    ''' </summary>
    Public Function CreateColumn(name As String, headerText As String, boundProperty As String) As DataGridViewTextBoxColumn
        Dim column As New DataGridViewTextBoxColumn()

        column.Name = name
        column.DataPropertyName = boundProperty
        column.HeaderText = headerText
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return column
    End Function

    ''' <summary>
    ''' Same settings as CreateColumn, but for a check box column.
    ''' </summary>
    Private Function CreateCheckBoxColumn(name As String, headerText As String, boundProperty As String) As DataGridViewCheckBoxColumn
        Dim column As New DataGridViewCheckBoxColumn()

        column.Name = name
        column.DataPropertyName = boundProperty
        column.HeaderText = headerText
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return column
    End Function

    ''' <summary>
    ''' Kept as fields so CellValueNeeded can compare against colTypeLigne.Index.
    ''' </summary>
    Dim colNumLigne As DataGridViewTextBoxColumn
    Dim colEstReduction As DataGridViewCheckBoxColumn
    Dim ColNumEvtLier As DataGridViewTextBoxColumn
    Dim colQty As DataGridViewTextBoxColumn
    Dim colMontantUnitaire As DataGridViewTextBoxColumn
    Dim colTotal As DataGridViewTextBoxColumn
    Dim colLibelle As DataGridViewTextBoxColumn
    Dim colTypeLigne As DataGridViewTextBoxColumn

    Public Sub CreateColumns()
        colNumLigne = CreateColumn("colNumLigne", "N° ligne", "NumLigne")
        colEstReduction = CreateCheckBoxColumn("colEstReduction", "Réduction", "EstReduction")
        ColNumEvtLier = CreateColumn("ColNumEvtLier", "N° location", "NumEvtLier")
        colQty = CreateColumn("colQty", "Qty", "Qty")
        colMontantUnitaire = CreateColumn("colMontantUnitaire", "Montant Unitaire HT", "MontantUnitaireHT")
        colTotal = CreateColumn("colTotal", "Total HT", "TotalHT")
        colLibelle = CreateColumn("colLibelle", "Libellé", "Libelle")
        ' Unbound, so that with VirtualMode on, CellValueNeeded shows the type's label here.
        colTypeLigne = CreateColumn("colTypeLigne", "Type ligne", "")
        ' The reduction column fills the leftover width and cannot be ticked in the grid.
        colEstReduction.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colEstReduction.ReadOnly = True
        ' The array order here sets the on-screen column order, which differs from the order the
        ' columns were created in.
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colNumLigne, ColNumEvtLier, colTypeLigne, colLibelle, colEstReduction, colMontantUnitaire, colQty, colTotal})

    End Sub


    ''' <summary>
    ''' Fetches the lines for NumEvtLier into a new sortable list and rebinds the grid, dropping the
    ''' previous list.
    ''' </summary>
    Public Sub ShowLigneComplementFactures()
        m_LigneComplementFactures = New SortableBindingList(Of LigneComplementFacture)(svc.GetLigneComplementFactureListByIdEvt(NumEvtLier))
        DataGridView1.DataSource = m_LigneComplementFactures
    End Sub

#End Region

    ''' <summary>
    ''' Each keystroke clears the error. Only non-empty numeric text updates NumEvtLier and reloads;
    ''' other text leaves the previous lines displayed. The assignment relies on the implicit
    ''' String-to-Integer conversion.
    ''' </summary>
    Private Sub txtNumEvt_TextChanged(sender As Object, e As EventArgs) Handles txtNumEvt.TextChanged
        ErrorProvider1.SetError(txtNumEvt, String.Empty)
        If txtNumEvt.Text <> "" AndAlso IsNumeric(txtNumEvt.Text) Then
            NumEvtLier = txtNumEvt.Text
            ShowLigneComplementFactures()
        End If
    End Sub


    ''' <summary>
    ''' Returns Nothing unless exactly one row is selected and that row has a bound item.
    ''' Multi-selection and a row with no item both give Nothing.
    ''' </summary>
    Private Function GetSelectedLigneComplementFacture() As LigneComplementFacture
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
            If row.DataBoundItem IsNot Nothing Then
                Return DirectCast(row.DataBoundItem, LigneComplementFacture)
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Supplies only the unbound type column. For rows bound to a LigneComplementFacture it shows
    ''' the label that EnumTypeLigneComplFactureTools returns for the line's TypeLigne; other cells
    ''' are left as they are.
    ''' </summary>
    Private Sub DataGridView_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded
        Try
            If e.RowIndex >= 0 Then
                If e.ColumnIndex = colTypeLigne.Index Then
                    If TypeOf DataGridView1.Rows.Item(e.RowIndex).DataBoundItem Is LigneComplementFacture Then
                        Dim row As DataGridViewRow = DataGridView1.Rows.Item(e.RowIndex)
                        Dim typeLigne As New EnumTypeLigneComplFacture
                        typeLigne = DirectCast(row.DataBoundItem, LigneComplementFacture).TypeLigne
                        e.Value = EnumTypeLigneComplFactureTools.GetLibelle(typeLigne)
                    End If
                End If

            End If
        Catch ex As Exception
            ' Shows the full exception text rather than just the message.
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Double-click does the same as the Modifier button, with a wait cursor while the dialog runs.
    ''' </summary>
    Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim LigneComplementFactureSelectionne As LigneComplementFacture = GetSelectedLigneComplementFacture()
            If LigneComplementFactureSelectionne IsNot Nothing Then
                Modifier(LigneComplementFactureSelectionne)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same single-selection test as GetSelectedLigneComplementFacture, so the buttons are
    ''' enabled only when that method can return a line.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        If (DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1) Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Always returns True, so the host gets no validation from this control on OK.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    ''' <summary>
    ''' Always returns True, so closing is never blocked.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' Builds a new object on each read, with the close button shown and the current title.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim res As New ContainableProperties
            res.AffichageBoutonFermer = True
            res.Title = m_TitreFormulaire
            Return res
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' True only when the text is non-empty and numeric and the event service returns an event with
    ''' IdEvenement greater than zero. The raw text is passed to GetEvenementByIdEvt.
    ''' </summary>
    Private Function VerifieNumEvt() As Boolean
        If txtNumEvt.Text <> "" AndAlso IsNumeric(txtNumEvt.Text) Then
            Dim tmpEvenement As Evenement = svcEvt.GetEvenementByIdEvt(txtNumEvt.Text)
            If tmpEvenement IsNot Nothing Then
                If tmpEvenement.IdEvenement > 0 Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function

End Class
