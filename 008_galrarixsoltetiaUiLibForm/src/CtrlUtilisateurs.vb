' A user control that lists users in DataGridView1 and lets the user add, edit and delete them
' through an IServiceUtilisateur created once in the constructor. ShowUtilisateurs wraps the
' service's list in a SortableBindingList and binds it to the grid. Adding and editing open a
' CtrlUtilisateur inside a modal FrmContainer, and the control writes to the service only after
' OK. After each write it updates m_Utilisateurs so the bound grid follows. The IContainable
' members let a FrmContainer host this control, with TitreFormulaire as its title.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlUtilisateurs
    Implements IContainable
    ''' <summary>
    ''' One instance is created per control and returned on every read of CustomEvents.
    ''' </summary>
    Private myEvents As New ContainableEvents

    Public Sub New()

        InitializeComponent()
        svc = ServiceFactory.CreateServiceUtilisateur


        ' Columns are built by hand in CreateColumns, so only those three properties appear.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        CreateColumns()
    End Sub

    Private svc As IServiceUtilisateur
    ''' <summary>
    ''' Ajouter and Supprimer call Add and Remove on this list, so a ShowUtilisateurs overload or
    ''' the Utilisateurs setter must set it first; the setter alone does not rebind the grid.
    ''' </summary>
    Private m_Utilisateurs As BindingList(Of Utilisateur)
    Private m_TitreFormulaire As String

    'Notes : ne pas créer le service lors de l'affichage de la liste personnels car appel système  + chargement lent , créer le service  à l'instancation du controleur, essentiellement à la montée des données 

    Public Property Utilisateurs() As BindingList(Of Utilisateur)
        Get
            Return m_Utilisateurs
        End Get
        Set(ByVal value As BindingList(Of Utilisateur))
            m_Utilisateurs = value
        End Set
    End Property

    ''' <summary>
    ''' Read by Properties when a container asks for the title, so set it before the control is
    ''' hosted.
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
    ''' Errors from the dialog or the service are shown with only their message, and the grid is
    ''' left as it was.
    ''' </summary>
    Private Sub btnAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Nothing happens unless exactly one row is selected.
    ''' </summary>
    Private Sub btnModifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifier.Click
        Try
            Dim tmp = GetSelectedUtilisateur()
            If Not tmp Is Nothing Then
                Modifier(tmp)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmp = GetSelectedUtilisateur()
            If Not tmp Is Nothing Then
                Supprimer(tmp)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Ajouter()

        Dim ctrl As New CtrlUtilisateur
        ctrl.PerformLoad()
        ' Using disposes the form after the dialog closes, on both the OK and Cancel paths.
        Using frm As New FrmContainer(ctrl)

        ' On Cancel the edits in ctrl are never copied back and nothing is sent to the service.
        If frm.ShowDialog = DialogResult.OK Then
            ctrl.updateUtilisateur()
            Dim tmpUtilisateur As Utilisateur = ctrl.CurrentUtilisateur
            ' The row is added to the list only after the insert returns, so a failed insert
            ' leaves the grid unchanged.
            ' The new id is the one InsertUtilisateur returns for the inserted row.
            tmpUtilisateur.IdUserLogiciel = svc.InsertUtilisateur(tmpUtilisateur, False)

            m_Utilisateurs.Add(tmpUtilisateur)
        End If
        End Using
    End Sub

    Public Sub Modifier(ByVal tmpUtilisateur As Utilisateur)
        Dim ctrl As New CtrlUtilisateur
        ctrl.PerformLoad()
        ' The edited user is given to the dialog and displayed before the form opens.
        ctrl.CurrentUtilisateur = tmpUtilisateur
        ctrl.ShowUtilisateur()

        Using frm As New FrmContainer(ctrl)

        If frm.ShowDialog = DialogResult.OK Then
            ctrl.updateUtilisateur()
            tmpUtilisateur = ctrl.CurrentUtilisateur
            Try
                svc.UpdateUtilisateur(tmpUtilisateur, False)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowUtilisateurs()
                Throw
            End Try
            ' Redraws the grid so the changed values of the bound item appear.
            DataGridView1.Refresh()
        End If
        End Using
    End Sub

    Public Sub Supprimer(ByVal tmpUtilisateur As Utilisateur)
        ' The user whose IdUserLogiciel is 1 can never be deleted; the message names its Login and
        ' the method returns before any confirmation.
        If tmpUtilisateur.IdUserLogiciel = 1 Then
            Dim msg As String = String.Format("L'utilisateur {0} ne peut pas être supprimé", tmpUtilisateur.Login)
            MessageBox.Show(msg, "Suppression impossible", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim message As String = String.Format("Confirmez-vous la suppression de l'utilisateur sélectionné ({0})?", tmpUtilisateur.Login)
        ' Button2 makes "No" the default answer.
        If MessageBox.Show(message, "Supprimer?", MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                                               DialogResult.Yes Then
            ' The row leaves the list only after the delete returns, so a failing delete leaves
            ' the grid unchanged and the button handler shows the error.
            svc.DeleteUtilisateur(tmpUtilisateur, False)
            m_Utilisateurs.Remove(tmpUtilisateur)
        End If
    End Sub

#Region "Column management"
    Private colIdUtilisateur As DataGridViewTextBoxColumn
    Private colLogin As DataGridViewTextBoxColumn
    Private colNomUser As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Each column auto-sizes to its cell contents and centres its text; CreateColumns overrides
    ''' the size mode for Login.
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

    Private Function CreateCheckBoxColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewCheckBoxColumn
        Dim col As New DataGridViewCheckBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

    Public Sub CreateColumns()
        ' Create and configure each of the columns we want to display
        colIdUtilisateur = CreateColumn( _
                                            "colIdUtilisateur", _
                                            "Id", _
                                            "IdUtilisateur")
        colLogin = CreateColumn( _
                                            "colLogin", _
                                            "Login", _
                                            "Login")
        colNomUser = CreateColumn( _
                                            "colNomUser", _
                                            "NomPrenom", _
                                            "Nom")

        ' Login fills the width left over by the two auto-sized columns.
        colLogin.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DataGridView1.Columns.AddRange(New DataGridViewColumn() _
            {colIdUtilisateur, _
             colLogin, _
             colNomUser})

    End Sub

#End Region

    ''' <summary>
    ''' Replaces the bound list with a fresh one from the service, discarding any earlier list and
    ''' its sort.
    ''' </summary>
    Public Sub ShowUtilisateurs()
        m_Utilisateurs = New CoreStd.SortableBindingList(Of CoreStd.Utilisateur)(svc.GetUtilisateurList(False))
        DataGridView1.DataSource = m_Utilisateurs

    End Sub

    ''' <summary>
    ''' A Nothing argument gives the same reload as the overload without parameters.
    ''' </summary>
    Public Sub ShowUtilisateurs(ByVal lst As CoreStd.SortableBindingList(Of CoreStd.Utilisateur))
        If lst Is Nothing Then
            m_Utilisateurs = New CoreStd.SortableBindingList(Of CoreStd.Utilisateur)(svc.GetUtilisateurList(False))
        Else
            m_Utilisateurs = lst
        End If
        DataGridView1.DataSource = m_Utilisateurs
    End Sub
#Region "Event Handlers"

    Private Function GetSelectedUtilisateur() As Utilisateur
        ' Returns a user only when exactly one row is selected; the same test enables the edit and
        ' delete buttons in SelectionChanged.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim dgRow = DataGridView1.SelectedRows(0)
            If Not dgRow.DataBoundItem Is Nothing Then
                Return CType(dgRow.DataBoundItem, Utilisateur)
            End If
        End If
        Return Nothing
    End Function


    Private Sub DataGridView_CellValueNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded
        Try

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Errors here are shown in full with ex.ToString, unlike the buttons, which show only
    ''' ex.Message.
    ''' </summary>
    Private Sub DataGridView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim tmp = GetSelectedUtilisateur()
            If Not tmp Is Nothing Then Modifier(tmp)
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub
#End Region

#Region "Implements contenaibable" 'necessaire pour le frmContainer 
    ''' <summary>
    ''' Always returns True; the control checks nothing here.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' A new ContainableProperties is built on each read, so a later change to TitreFormulaire
    ''' shows on the next read.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim propretes As New ContainableProperties
            propretes.AffichageBoutonFermer = True
            propretes.Title = m_TitreFormulaire
            Return propretes
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
#End Region

End Class
