Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

''' <summary>
''' Lists the worksites in a read-only grid and adds, edits or deletes them through CtrlChantier,
''' under the worksite rights of the logged user.
''' </summary>
Public Class CtrlChantiers : Implements IContainable

    Private m_Chantiers As BindingList(Of Chantier)
    Private svc As IServiceChantier
    ''' <summary>
    ''' The helper is used only for deletion, which goes through it instead of the service.
    ''' </summary>
    Private m_ChantierHelper As New ChantierHelper
    Private m_UserDroitHelper As New UtilisateurDroitHelper

    ''' <summary>
    ''' AppContext is passed to every rights check, so it must be set before adding, editing or
    ''' deleting.
    ''' </summary>
    Public Property AppContext As ParametrageGeneral

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        svc = ServiceFactory.CreateServiceChantier()
        ' Le format de présentation de la grille
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Créer les colonnes
        CreateColumns()

    End Sub

    ''' <summary>
    ''' This does nothing; ShowChantiers is what loads the grid.
    ''' </summary>
    Public Sub Performload()

    End Sub

    Private Sub btnAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAjouter.Click
        Try
            ' Each button wraps its action, so a service or helper error shows a message box
            ' titled with the action.
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifier.Click
        Try
            Dim ch As Chantier = GetSelectedChantier()
            If ch IsNot Nothing Then
                Modifier(ch)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupprimer.Click
        Try
            Dim ch As Chantier = GetSelectedChantier()
            If ch IsNot Nothing Then
                Supprimer(ch)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "IContainable"

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim ret As ContainableProperties = New ContainableProperties
            ' The list screen has a close button and no accept button, and its PerformOK always
            ' accepts.
            ret.AffichageBoutonFermer = True
            ret.Title = "Gestion des chantiers..."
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
        ' Each action checks its own right first; when the right is refused, only the message is
        ' shown and nothing else runs.
        If Not m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateChantier, AppContext) Then
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateChantier))
            Exit Sub
        End If

        Dim ctrl As CtrlChantier = New CtrlChantier
        ' No ShowChantier here: the new editor keeps the defaults from PerformLoad, and
        ' updateChantier creates the worksite after OK.
        ctrl.PerformLoad()

        Using c As FrmContainer = New FrmContainer(ctrl)

        If c.ShowDialog() = DialogResult.OK Then
            ctrl.updateChantier()
            ' InsertChantier writes the new id back into the worksite.
            Dim tmpChantier As Chantier = ctrl.CurrentChantier
            svc.InsertChantier(tmpChantier)
            ' The worksite is added to the list only after the insert returns, so a failed insert
            ' leaves the grid unchanged.
            m_Chantiers.Add(tmpChantier)
        End If
        End Using
    End Sub

    Public Sub Modifier(ByVal tmpChantier As Chantier)
        If Not m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateChantier, AppContext) Then
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanUpdateChantier))
            Exit Sub
        End If

        Dim ctrl As CtrlChantier = New CtrlChantier
        ' The bound item is edited in place, and Refresh then repaints its row with the saved
        ' values.
        ctrl.CurrentChantier = tmpChantier
        ctrl.PerformLoad()
        ctrl.ShowChantier()

        Using c As FrmContainer = New FrmContainer(ctrl)

        If c.ShowDialog() = DialogResult.OK Then
            ctrl.updateChantier()
            svc.UpdateChantier(ctrl.CurrentChantier)
            DataGridView1.Refresh()
        End If
        End Using
    End Sub

    Public Sub Supprimer(ByVal tmpChantier As Chantier)
        If Not m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanDeleteChantier, AppContext) Then
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanDeleteChantier))
            Exit Sub
        End If

        ' The rights check above runs before the id check, so a user without the delete right gets
        ' the rights message even for worksite 1.
        Dim msg As String
        ' Worksite 1 holds the items by default: ChantierHelper never deletes it.
        If tmpChantier.IdChantier = 1 Then
            msg = String.Format("Ce chantier peut être modifié mais ne peut pas être supprimé")
            MessageBox.Show(msg, "Erreur suppression", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The confirmation names the worksite by its business code.
        msg = String.Format("Confirmez-vous la suppression du chantier sélectionné ({0})?", tmpChantier.CodeAffaire)
        ' Button2 (No) is the default, so pressing Enter does not delete.
        If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' The helper removes the worksite's rentals and item links with it.
            m_ChantierHelper.DeleteChantier(tmpChantier)
            ' The worksite is removed from the list only after the helper returns; if the helper
            ' throws, it stays in the grid.
            m_Chantiers.Remove(tmpChantier)
        End If
    End Sub

#End Region

#Region "Creation DataGridView Control"

    Dim colIdChantier As DataGridViewTextBoxColumn
    Dim colCodeAffaire As DataGridViewTextBoxColumn
    Dim colLibelle As DataGridViewTextBoxColumn
    Dim colEstActif As DataGridViewCheckBoxColumn
    Dim colEstArchive As DataGridViewCheckBoxColumn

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
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

    Public Sub CreateColumns()
        colIdChantier = Me.CreateColumn("colIdChantier", "N° Chantier", "IdChantier")
        colCodeAffaire = Me.CreateColumn("colCodeAffaire", "Code affaire", "CodeAffaire")
        colLibelle = Me.CreateColumn("colLibelle", "Libellé", "Libelle")
        colEstActif = Me.CreateCheckBoxColumn("colEstActif", "Actif", "EstActif")
        colEstArchive = Me.CreateCheckBoxColumn("colEstArchive", "Archivé", "EstArchive")
        ' Libellé takes the width that the AllCells columns leave free.
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' The array order here is the display order of the columns.
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colIdChantier, colCodeAffaire, colLibelle, colEstActif, colEstArchive})
    End Sub

#End Region

    ''' <summary>
    ''' Lists the worksites of that business code; an empty code lists them all.
    ''' </summary>
    Public Sub ShowChantiers(ByVal _codeAffaire As String)
        Dim filtre As New ChantierFiltre
        filtre.CodeAffaire = _codeAffaire
        ' Each call replaces m_Chantiers and rebinds the grid; Ajouter and Supprimer need this
        ' list, so call this first.
        m_Chantiers = New SortableBindingList(Of Chantier)(svc.GetChantierList(filtre))
        DataGridView1.DataSource = m_Chantiers
    End Sub

    Private Function GetSelectedChantier() As Chantier
        ' Two or more selected rows count as no selection, which matches the button enabling
        ' below.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim row1 As DataGridViewRow = Me.DataGridView1.SelectedRows(0)
            If row1.DataBoundItem IsNot Nothing Then
                Return DirectCast(row1.DataBoundItem, Chantier)
            End If
        End If
        Return Nothing
    End Function

    Private Sub DataGridView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            ' A double-click edits like the Modifier button, with the rights check included, but
            ' errors are shown with ex.ToString.
            Cursor.Current = Cursors.WaitCursor
            Dim ch As Chantier = GetSelectedChantier()
            If ch IsNot Nothing Then
                Modifier(ch)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' The edit and delete buttons are enabled only when exactly one row is selected, the same
        ' rule GetSelectedChantier applies.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

End Class
