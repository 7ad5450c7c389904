' Lists non-billable periods in a grid and lets the user filter, add, edit and delete them. A
' filter is built from the rental-number box and the site and item combos, and sent to the period
' service; the returned rows go into a BindingList that is set as the grid's DataSource. Add and
' edit open a CtrlPeriodeNonFacturable inside a FrmContainer dialog and write to the service only
' when the dialog returns OK. Performload must run before filtering so the combos are filled.
' AppContext must be set before the grid asks for item or site cell values, because those lookups
' read it without a null check.
Imports System.ComponentModel

Public Class CtrlPeriodeNonFacturables
    Implements IContainable

    ''' <summary>
    ''' The list bound to the grid. It is replaced on every load, cleared before a filter, and stays
    ''' Nothing until a load or the first add; Ajouter creates and binds it in that case.
    ''' </summary>
    Private m_PeriodeNonFacturables As BindingList(Of Corestd.PeriodeNonFacturable)
    Private svcPeriodeNonFacturable As ServiceStd.IServicePeriodeNonFacturable
    Private m_PeriodeNonFacturableHelper As New ServiceStd.PeriodeNonFacturableHelper
    ''' <summary>
    ''' Holds the full item and site lists that CellValueNeeded uses to turn ids into display text.
    ''' </summary>
    Private m_AppContext As Corestd.ParametrageGeneral


    Public Property AppContext As Corestd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As Corestd.ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property
    ''' <summary>
    ''' Fills both combos with an "all" entry and no "none" entry, so each filter can be left
    ''' unrestricted.
    ''' </summary>
    Public Sub Performload()
        CboChantier1.ShowTousLesElements = True
        CboChantier1.ShowElementAucun = False
        CboChantier1.ShowChantier()

        CboItems1.ShowTousLesElements = True
        CboItems1.ShowElementAucun = False
        CboItems1.ShowItems()
    End Sub

    Private Sub btnFiltrer_Click(sender As Object, e As EventArgs) Handles btnFiltrer.Click
        ' Empties the bound rows right away, so the old results are not left on screen if the
        ' reload that follows fails.
        If (Me.m_PeriodeNonFacturables IsNot Nothing) Then
            Me.m_PeriodeNonFacturables.Clear()
        End If

        Dim filtre As New CoreStd.PeriodeNonFacturableFiltre

        ' A blank value, or one that is not a whole number, leaves IdEvt unset, so rental number is
        ' not a restriction. For example, "12" filters on rental 12.
        Dim idEvtSaisi As Integer
        If (Me.txtIdEvt.Text IsNot Nothing AndAlso Me.txtIdEvt.Text <> "" AndAlso Integer.TryParse(Me.txtIdEvt.Text, idEvtSaisi)) Then
            filtre.IdEvt = idEvtSaisi
        End If
        ' Only a selection with a positive id restricts the site; a selection with id 0 or less
        ' leaves the filter open.
        If (CboChantier1.SelectedChantier IsNot Nothing AndAlso CboChantier1.SelectedChantier.IdChantier > 0) Then
            filtre.IdChantier = CboChantier1.SelectedChantier.IdChantier
        End If
        ' Same rule for the item: a missing selection, or one with id 0 or less, adds no
        ' restriction.
        If (Me.CboItems1.SelectedItem IsNot Nothing AndAlso Me.CboItems1.SelectedItem.IdItem > 0) Then
            filtre.IdItem = Me.CboItems1.SelectedItem.IdItem
        End If
        ShowPeriodeNonFacturablesByFiltres(filtre)
    End Sub

    Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Me.svcPeriodeNonFacturable = ServiceStd.ServiceFactory.CreateServicePeriodeNonFacturable()
        ' Turning off column generation keeps the grid to the six columns built by CreateColumns,
        ' whatever properties the bound objects expose.
        Me.DataGridView1.AutoGenerateColumns = False

        ' Header visual styles are disabled so the grid's own styling is applied rather than the
        ' system theme.
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        Me.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        CreateColumns()
    End Sub

    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try
            Dim sltPeriodeNonFacturable As Corestd.PeriodeNonFacturable = GetSelectedPeriodeNonFacturable
            If (sltPeriodeNonFacturable IsNot Nothing) Then
                Modifier(sltPeriodeNonFacturable)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim sltPeriodeNonFacturable As Corestd.PeriodeNonFacturable = GetSelectedPeriodeNonFacturable
            If (sltPeriodeNonFacturable IsNot Nothing) Then
                Supprimer(sltPeriodeNonFacturable)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Opens an empty editor in a modal dialog. On OK, updatePeriodeNonFacturable moves the
    ''' editor's input into CurrentPeriodeNonFacturable, the service inserts it, and the row is
    ''' appended to the grid even if it does not match the current filter. A cancelled dialog
    ''' changes nothing.
    ''' </summary>
    Public Sub Ajouter()
        Dim uc As New CtrlPeriodeNonFacturable()
        uc.PerformLoad()

        Using frm As New FrmContainer(uc)
        Dim dr As DialogResult = frm.ShowDialog()

        If (dr = Windows.Forms.DialogResult.OK) Then
            uc.updatePeriodeNonFacturable()
            Dim newPeriodeNonFacturable As Corestd.PeriodeNonFacturable = uc.CurrentPeriodeNonFacturable
            ' The id returned by the insert is stored on the new object, so the Id column shows it
            ' and later updates and deletes can use it.
            newPeriodeNonFacturable.IdPeriode = svcPeriodeNonFacturable.InsertPeriodeNonFacturable(newPeriodeNonFacturable)

            ' With nothing loaded yet, a list is created and bound here so the new row can appear.
            If (Me.m_PeriodeNonFacturables Is Nothing) Then
                Me.m_PeriodeNonFacturables = New BindingList(Of Corestd.PeriodeNonFacturable)
                Me.DataGridView1.DataSource = Me.m_PeriodeNonFacturables
            End If
            Me.m_PeriodeNonFacturables.Add(newPeriodeNonFacturable)
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Pre-loads the editor with the chosen period before showing the dialog; on OK the editor's
    ''' result is sent to the service as an update.
    ''' </summary>
    Public Sub Modifier(tmpPeriodeNonFacturable As Corestd.PeriodeNonFacturable)
        Dim uc As New CtrlPeriodeNonFacturable()
        uc.CurrentPeriodeNonFacturable = tmpPeriodeNonFacturable
        uc.PerformLoad()
        uc.ShowPeriodeNonFacturable()

        Using frm As New FrmContainer(uc)
        Dim dr As DialogResult = frm.ShowDialog()

        If (dr = Windows.Forms.DialogResult.OK) Then
            uc.updatePeriodeNonFacturable()
            tmpPeriodeNonFacturable = uc.CurrentPeriodeNonFacturable
            svcPeriodeNonFacturable.UpdatePeriodeNonFacturable(tmpPeriodeNonFacturable)
        End If
        End Using
        ' Repaints the grid so changed values on the bound row are displayed; this runs whether or
        ' not the dialog was confirmed.
        DataGridView1.Refresh()
    End Sub
    ''' <summary>
    ''' Asks for confirmation with No as the default button, so pressing Enter does not delete. The
    ''' service delete runs before the row is removed from the list, so if the delete throws, the
    ''' row stays in the grid.
    ''' </summary>
    Public Sub Supprimer(tmpPeriodeNonFacturable As CoreStd.PeriodeNonFacturable)
        Dim message As String = String.Format("Confirmez-vous la suppression de la Periode Non Facturable sélectionné ({0})?", tmpPeriodeNonFacturable.IdPeriode)
        Dim dr As DialogResult = MessageBox.Show(message, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If (dr = Windows.Forms.DialogResult.Yes) Then
            svcPeriodeNonFacturable.DeletePeriodeNonFacturable(tmpPeriodeNonFacturable)
            Me.m_PeriodeNonFacturables.Remove(tmpPeriodeNonFacturable)
        End If
    End Sub

    ''' <summary>
    ''' Builds a text column bound by name to a property of the bound objects, sized to fit all its
    ''' cells.
    ''' </summary>
    Public Function CreateColumn(name As String, headerText As String, boundProperty As String) As DataGridViewTextBoxColumn
        Dim col As New DataGridViewTextBoxColumn()
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Return col

    End Function
    Private colIdPeriode As DataGridViewTextBoxColumn
    Private colDateDebut As DataGridViewTextBoxColumn
    Private colDateFin As DataGridViewTextBoxColumn
    Private colIdEvt As DataGridViewTextBoxColumn
    Private colIdChantier As DataGridViewTextBoxColumn
    Private colIdItem As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The AddRange order sets the on-screen order, so the item column comes before the site
    ''' column. The fields are kept because CellValueNeeded compares against their Index. The item
    ''' column takes the remaining width.
    ''' </summary>
    Public Sub CreateColumns()
        colIdPeriode = CreateColumn("colIdPeriode", "Id", "idPeriode")
        colDateDebut = CreateColumn("colDateDebut", "Du", "DateDebutArretFacturation")
        colDateFin = CreateColumn("colDateFin", "au", "DateFinArretFacturation")
        colIdEvt = CreateColumn("colIdEvt", "n° Location", "IdEvt")
        colIdItem = CreateColumn("colIdItem", "Elément loué", "Libelle")
        colIdChantier = CreateColumn("colIdChantier", "Chantier", "CodeAffaire")
        colIdItem.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        Me.DataGridView1.Columns.AddRange(New DataGridViewColumn() {colIdPeriode, colDateDebut, colDateFin, colIdEvt, colIdItem, colIdChantier})
    End Sub

    ''' <summary>
    ''' Builds a centred check-box column bound to the named property, sized to its cells.
    ''' </summary>
    Private Function CreateCheckBoxColumn(name As String, headerText As String, boundProperty As String) As DataGridViewCheckBoxColumn
        Dim col As New DataGridViewCheckBoxColumn()
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col

    End Function


    ''' <summary>
    ''' An empty filter has no restrictions, so this loads every period.
    ''' </summary>
    Public Sub ShowPeriodeNonFacturables()
        Dim filtre As New CoreStd.PeriodeNonFacturableFiltre
        Me.m_PeriodeNonFacturables = New BindingList(Of CoreStd.PeriodeNonFacturable)(Me.svcPeriodeNonFacturable.GetPeriodeNonFacturableList(filtre))
        Me.DataGridView1.DataSource = Me.m_PeriodeNonFacturables
    End Sub

    ''' <summary>
    ''' A Nothing filter leaves the grid untouched. Otherwise each restriction present is copied
    ''' back into the matching input so the screen shows the filter in use, then the service is
    ''' queried and the result is bound.
    ''' </summary>
    Public Sub ShowPeriodeNonFacturablesByFiltres(_f As CoreStd.PeriodeNonFacturableFiltre)
        If (_f IsNot Nothing) Then
            If (_f.HasRestriction) Then
                If (_f.HasRestrictionByIdEvt) Then
                    ' The Integer value is put into the text box as its text form, for example 12
                    ' becomes "12".
                    Me.txtIdEvt.Text = _f.IdEvt.Value
                End If
                If (_f.HasRestrictionByIdChantier) Then
                    Me.CboChantier1.SelectChantierById(_f.IdChantier.Value)
                End If
                If (_f.HasRestrictionByIdItem) Then
                    Me.CboItems1.SelectItemById(_f.IdItem.Value)
                End If
            End If
            Me.m_PeriodeNonFacturables = New BindingList(Of CoreStd.PeriodeNonFacturable)(Me.svcPeriodeNonFacturable.GetPeriodeNonFacturableList(_f))
            Me.DataGridView1.DataSource = Me.m_PeriodeNonFacturables
        End If
    End Sub

    ''' <summary>
    ''' Returns a period only when exactly one row is selected and that row has a bound object; zero
    ''' or several selected rows give Nothing. A bound object of another type makes CType throw.
    ''' </summary>
    Private Function GetSelectedPeriodeNonFacturable() As CoreStd.PeriodeNonFacturable
        If (DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1) Then
            Dim selectedRow As DataGridViewRow = Me.DataGridView1.SelectedRows.Item(0)
            If (selectedRow.DataBoundItem IsNot Nothing) Then
                Return CType(selectedRow.DataBoundItem, Corestd.PeriodeNonFacturable)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Supplies display text for the item and site columns from AppContext. Any exception is shown
    ''' in full in a message box instead of escaping the grid's painting.
    ''' </summary>
    Private Sub DataGridView1_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded
        Try
            If (e IsNot Nothing) Then
                If (e.ColumnIndex = colIdItem.Index) Then
                    If (Me.DataGridView1.Rows(e.RowIndex).DataBoundItem IsNot Nothing) Then
                        If (TypeOf (Me.DataGridView1.Rows(e.RowIndex).DataBoundItem) Is CoreStd.PeriodeNonFacturable) Then

                            Dim dataRow As DataGridViewRow = Me.DataGridView1.Rows(e.RowIndex)
                            Dim tmpItem As CoreStd.Item = Me.m_AppContext.LstAllItem.getById(CType(dataRow.DataBoundItem, CoreStd.PeriodeNonFacturable).IdItem)
                            Dim strValue As String = CType(dataRow.DataBoundItem, CoreStd.PeriodeNonFacturable).IdItem.ToString

                            ' An IdItem of -2 displays "Tous". Otherwise an item found in the list
                            ' shows its Libelle if its id is positive, or else the raw id text. An
                            ' id not found leaves the cell value unset. For example, IdItem 5 with
                            ' a matching item shows that item's Libelle.
                            If (strValue = "-2") Then
                                e.Value = "Tous"
                            ElseIf (tmpItem IsNot Nothing) Then
                                If (tmpItem IsNot Nothing) AndAlso (tmpItem.IdItem > 0) Then
                                    strValue = tmpItem.Libelle
                                End If
                                e.Value = strValue
                            End If

                        End If
                    End If
                End If
                If (e.ColumnIndex = colIdChantier.Index) Then
                    If (Me.DataGridView1.Rows(e.RowIndex).DataBoundItem IsNot Nothing) Then
                        If (TypeOf (Me.DataGridView1.Rows(e.RowIndex).DataBoundItem) Is CoreStd.PeriodeNonFacturable) Then

                            Dim dataRow As DataGridViewRow = Me.DataGridView1.Rows(e.RowIndex)
                            Dim tmpChantier As CoreStd.Chantier = Me.m_AppContext.LstAllChantier.GetById(CType(dataRow.DataBoundItem, CoreStd.PeriodeNonFacturable).IdChantier)
                            ' IdChantier 0 first becomes "Tous", but a found site with a positive
                            ' id overrides it with its CodeAffaire. An unknown id such as 7 stays
                            ' "7".
                            Dim strValue As String = CType(dataRow.DataBoundItem, CoreStd.PeriodeNonFacturable).IdChantier.ToString
                            If (strValue = "0") Then
                                strValue = "Tous"
                            End If
                            If (tmpChantier IsNot Nothing) AndAlso (tmpChantier.IdChantier > 0) Then
                                strValue = tmpChantier.CodeAffaire
                            End If
                            e.Value = strValue

                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Opens the editor for the single selected row. The wait cursor is reset only when no
    ''' exception occurs.
    ''' </summary>
    Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim sltElt As Corestd.PeriodeNonFacturable = GetSelectedPeriodeNonFacturable
            If (sltElt IsNot Nothing) Then
                Modifier(sltElt)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Edit and delete are enabled under the same single-selection rule that
    ''' GetSelectedPeriodeNonFacturable applies.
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
    ''' Returns True unconditionally, because the control holds no pending input to validate.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    ''' <summary>
    ''' Returns True unconditionally, so the control never asks to keep its container open.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' A new settings object is built on each read, with the close button shown and the window
    ''' title set.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim dataProperties As New ContainableProperties
            dataProperties.AffichageBoutonFermer = True
            dataProperties.Title = "Gestion des Periodes non facturables..."
            dataProperties.AffichageBoutonFermer = True
            Return dataProperties
        End Get
    End Property
    ''' <summary>
    ''' One instance is created with the control, so every read of CustomEvents returns the same
    ''' object.
    ''' </summary>
    Private myEvents As New ContainableEvents
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
End Class
