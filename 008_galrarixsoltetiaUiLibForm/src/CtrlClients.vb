' Shows the client list in a grid and lets the user add, edit, delete or view clients, each action
' gated by a user right checked through UtilisateurDroitHelper against AppContext. ShowClients
' loads the list from the client service into m_Clients, the binding list behind the grid; later
' adds and removes go to the service first and then to m_Clients. Edits and views open a
' CtrlClient inside a modal FrmContainer. PerformLoad sets the pro flag from the installer
' service, and outside pro mode new clients are capped. AppContext must be set before PerformLoad
' or any action, and ShowClients must run before the buttons use m_Clients.
Imports System.ComponentModel

Public Class CtrlClients
    Inherits System.Windows.Forms.UserControl
    Implements galrarix.soltetia.UiLibForm.IContainable

    ''' <summary>
    ''' Cap on the service's total client count checked by VerifiyRestrictionClientAutorisationPro
    ''' when pro mode is off.
    ''' </summary>
    Dim m_nbClientrMaxVersionFree As Int32 = 15
    Private myEvents As New ContainableEvents
    Private m_UserDroitHelper As New galrarix.soltetia.ServiceStd.UtilisateurDroitHelper()

    Private m_Clients As BindingList(Of galrarix.soltetia.CoreStd.Client)
    Private svcInstaller As galrarix.soltetia.ServiceStd.IServiceInstaller
    Private svc As galrarix.soltetia.ServiceStd.IServiceClient
    Private m_TitreFormulaire As String
    Private m_AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
    ''' <summary>
    ''' Set through AutorisePro or replaced by the installer's answer in PerformLoad; True skips
    ''' both client caps.
    ''' </summary>
    Private m_AutorisePro As Boolean = False


    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(ByVal value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    Public Property AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As galrarix.soltetia.CoreStd.ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    Public Property AutorisePro As Boolean
        Get
            Return m_AutorisePro
        End Get
        Set(ByVal value As Boolean)
            m_AutorisePro = value
        End Set
    End Property


    Public Sub New()
        InitializeComponent()

        ' Both services are created once per control and shared by every action below.
        svc = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceClient()
        svcInstaller = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceInstaller()

        ' Columns are built by hand in CreateColumns, so only those three columns appear.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        CreateColumns()
    End Sub


#Region "action btn"

    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        Try
            ' In pro mode Ajouter runs with no count check.
            If m_AutorisePro = True Then Ajouter() : Exit Sub

            ' Outside pro mode this checks the rows in the bound list, not the service: with 5 or
            ' more rows it stops here, otherwise Ajouter still applies its own check against the
            ' service's full list.
            If m_Clients.Count >= 5 Then
                MessageBox.Show("Nombre maximum de client autorisé par la version gratuite atteint.")
            Else
                Ajouter()
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try

            Dim tmpClient As galrarix.soltetia.CoreStd.Client = GetSelectedClient()
            If tmpClient IsNot Nothing Then
                Modifier(tmpClient)
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmpClient As galrarix.soltetia.CoreStd.Client = GetSelectedClient()
            If tmpClient IsNot Nothing Then
                Supprimer(tmpClient)
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Public Sub Ajouter()

        If m_UserDroitHelper.IsAutoriser(galrarix.soltetia.CoreStd.UtilisateurDroitEnum.CanCreateClient, m_AppContext) = True Then

            ' Checked after the create right, so a user without that right gets the rights message
            ' even when the cap is reached.
            If VerifiyRestrictionClientAutorisationPro() Then

                Dim CtrlClientUI As New CtrlClient
                CtrlClientUI.AppContext = m_AppContext
                ' The new-client control is loaded but ShowClient is not called, so the dialog
                ' starts with no client shown.
                CtrlClientUI.PerformLoad()

                Using form As FrmContainer = New FrmContainer(CtrlClientUI)

                If form.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' updateClient has to run before CurrentClient is read so the dialog's values
                    ' are taken into the client object.
                    CtrlClientUI.updateClient()
                    Dim tmpClient As galrarix.soltetia.CoreStd.Client = CtrlClientUI.CurrentClient
                    ' The id is the one the insert gave the new row. The list is only updated once
                    ' the service call has succeeded.
                    tmpClient.idClient = svc.InsertClient(tmpClient)
                    m_Clients.Add(tmpClient)
                End If
                End Using

            Else
                MessageBox.Show("Nombre maximum de client autorisé par la version gratuite atteint.")
            End If

        Else
            MessageBox.Show(galrarix.soltetia.CoreStd.UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(galrarix.soltetia.CoreStd.UtilisateurDroitEnum.CanCreateClient))
        End If

    End Sub

    Private Function VerifiyRestrictionClientAutorisationPro() As Boolean

        ' Pro mode always passes.
        If m_AutorisePro Then Return True

        ' Counts the service's full list rather than the grid; a null list passes. With 15 clients
        ' and the cap of 15, 15 >= 15 gives False and Ajouter shows the limit message.
        Dim tmpList As galrarix.soltetia.CoreStd.ClientList = svc.GetClientList
        If tmpList IsNot Nothing Then
            If tmpList.Count >= m_nbClientrMaxVersionFree Then
                Return False
            End If
        End If

        Return True
    End Function

    Public Sub Modifier(ByVal tmpClient As galrarix.soltetia.CoreStd.Client)

        If m_UserDroitHelper.IsAutoriser(galrarix.soltetia.CoreStd.UtilisateurDroitEnum.CanUpdateClient, m_AppContext) = True Then

            Dim CtrlClientUI As New CtrlClient
            ' The grid's bound client object is handed to the dialog.
            CtrlClientUI.CurrentClient = tmpClient
            CtrlClientUI.AppContext = m_AppContext
            CtrlClientUI.PerformLoad()
            CtrlClientUI.ShowClient()

            Using form As FrmContainer = New FrmContainer(CtrlClientUI)
            If form.ShowDialog() = Windows.Forms.DialogResult.OK Then
                CtrlClientUI.updateClient()
                tmpClient = CtrlClientUI.CurrentClient
                Try
                    svc.UpdateClient(tmpClient)
                Catch
                    ' The bound item already holds the dialog values; reload so the grid matches the store.
                    ShowClients()
                    ' Rethrown after the reload so the button or double-click handler shows the
                    ' error.
                    Throw
                End Try
                ' Repaints so the new values of the bound client appear in its row.
                DataGridView1.Refresh()
            End If
            End Using

        Else
            MessageBox.Show(galrarix.soltetia.CoreStd.UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(galrarix.soltetia.CoreStd.UtilisateurDroitEnum.CanUpdateClient))
        End If

    End Sub

    Public Sub Supprimer(ByVal tmpClient As galrarix.soltetia.CoreStd.Client)

        If m_UserDroitHelper.IsAutoriser(galrarix.soltetia.CoreStd.UtilisateurDroitEnum.CanDeleteClient, m_AppContext) = True Then

            Dim msg As String = ""

            ' Same rule that disables the delete button in SelectionChanged, repeated here because
            ' Supprimer is public and can be reached by other callers.
            If tmpClient.EstUtilisatriceDuLogiciel Then
                msg = String.Format("Suppression impossible, le client ayant le statut 'utilisateur logicel' ne peut pas être supprimé")
                MessageBox.Show(msg, "Erreur suppression", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            msg = String.Format("Confirmez-vous la suppression du client sélectionné ({0})?", tmpClient.idClient)
            ' Button2 makes No the default answer.
            If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The service delete runs first; if it throws, the row stays in m_Clients and the
                ' caller's handler shows the error.
                svc.DeleteClient(tmpClient)
                m_Clients.Remove(tmpClient)
            End If

        Else
            MessageBox.Show(galrarix.soltetia.CoreStd.UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(galrarix.soltetia.CoreStd.UtilisateurDroitEnum.CanDeleteClient))
        End If

    End Sub

    Private Sub BtnVisualiser_Click(sender As Object, e As EventArgs) Handles BtnVisualiser.Click

        Try

            Visualiser()

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Visualiser", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Visualiser un client en mode lecture seulement.
    ''' </summary>
    Private Sub Visualiser()

        ' The rights check is outside the try, so a failure there is caught by BtnVisualiser_Click
        ' rather than the inner handler.
        If m_UserDroitHelper.IsAutoriser(galrarix.soltetia.CoreStd.UtilisateurDroitEnum.CanShowClient, m_AppContext) = False Then
            MessageBox.Show(galrarix.soltetia.CoreStd.UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(galrarix.soltetia.CoreStd.UtilisateurDroitEnum.CanShowClient))
            Exit Sub
        End If

        Try

            ' The cursor is restored only on the normal path.
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim tmpClient As galrarix.soltetia.CoreStd.Client = GetSelectedClient()
            If tmpClient IsNot Nothing Then
                VisualiserClient(tmpClient)
            End If
            Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub VisualiserClient(ByVal _tmpClient As galrarix.soltetia.CoreStd.Client)
        Dim ctrl As New CtrlClient()
        ctrl.CurrentClient = _tmpClient
        ctrl.AppContext = m_AppContext
        ctrl.PerformLoad()
        ctrl.ShowClient()

        ' The rights mode and the fourth argument True are passed to FrmContainer for this view;
        ' the dialog result is not used.
        Dim form As FrmContainer = New FrmContainer(ctrl, galrarix.soltetia.CoreStd.UtilisateurDroitEnum.CanUpdateClient, m_AppContext, True)
        If form.ShowDialog() = Windows.Forms.DialogResult.OK Then

        End If
    End Sub

#End Region

#Region "datagridview"

    ''' <summary>
    ''' Every column is centred and sized to its cells; callers may override the sizing afterwards.
    ''' </summary>
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
        Dim newCol As New DataGridViewTextBoxColumn
        newCol.Name = name
        newCol.DataPropertyName = boundProperty
        newCol.HeaderText = headerText
        newCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        newCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return newCol
    End Function

    Dim colIdClient As DataGridViewTextBoxColumn
    Dim colTypeClient As DataGridViewTextBoxColumn
    Dim colLibelleClient As DataGridViewTextBoxColumn

    Public Sub CreateColumns()
        colIdClient = CreateColumn("colIdClient", "Id Client", "idClient")
        ' Bound to no property; its text is supplied by DataGridView_CellValueNeeded.
        colTypeClient = CreateColumn("colTypeClient", "Type Client", "")
        colLibelleClient = CreateColumn("colLibelleClient", "Libelle Client", "Libelle")
        ' The label column takes whatever width the other two leave.
        colLibelleClient.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        ' Adds columns each time it is called, so it is meant to run once, from the constructor.
        DataGridView1.Columns.AddRange(New DataGridViewTextBoxColumn() {colIdClient, colTypeClient, colLibelleClient})
    End Sub

    Public Sub ShowClients()
        ' Replaces m_Clients with a fresh list on each call, so earlier references to the old list
        ' no longer drive the grid. Adds and removes made through m_Clients then show in the grid
        ' because it is a binding list.
        m_Clients = New galrarix.soltetia.CoreStd.SortableBindingList(Of galrarix.soltetia.CoreStd.Client)(svc.GetClientList)
        DataGridView1.DataSource = m_Clients
    End Sub

    Private Function GetSelectedClient() As galrarix.soltetia.CoreStd.Client
        ' Returns Nothing unless exactly one row is selected and it has a bound item; with two
        ' rows selected the edit, delete and view actions do nothing.
        Dim tmpNbRows As Int32 = DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected)
        If tmpNbRows = 1 Then
            Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
            If row.DataBoundItem IsNot Nothing Then
                Dim client As galrarix.soltetia.CoreStd.Client = CType(row.DataBoundItem, galrarix.soltetia.CoreStd.Client)
                Return client
            End If
        End If
        Return Nothing
    End Function


    Private Sub DataGridView_CellValueNeeded(sender As Object, e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded
        Try

            ' Only the type column is handled; the numeric TypeClient of the row's client is
            ' turned into its label text, e.g. the Short stored on the client goes through
            ' ClientTypeEnumTools.GetLibelle.
            If e.ColumnIndex = colTypeClient.Index Then
                If TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is galrarix.soltetia.CoreStd.Client Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim tmpType As Short = CType(row.DataBoundItem, galrarix.soltetia.CoreStd.Client).TypeClient
                    e.Value = galrarix.soltetia.CoreStd.ClientTypeEnumTools.GetLibelle(tmpType)
                End If
            End If

        Catch ex As Exception

            ' An error here shows a box for that cell request.
            MessageBox.Show(ex.ToString)

        End Try
    End Sub

    Private Sub DataGridView_DoubleClick(sender As Object, e As System.EventArgs) Handles DataGridView1.DoubleClick

        Try
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim tmpClient As galrarix.soltetia.CoreStd.Client = GetSelectedClient()

            ' The update right takes precedence: a user with it edits, a user with only the show
            ' right gets the read-only view.
            If m_UserDroitHelper.IsAutoriser(galrarix.soltetia.CoreStd.UtilisateurDroitEnum.CanUpdateClient, m_AppContext) = True Then

                If tmpClient IsNot Nothing Then
                    Modifier(tmpClient)

                End If

            ElseIf m_UserDroitHelper.IsAutoriser(galrarix.soltetia.CoreStd.UtilisateurDroitEnum.CanShowClient, m_AppContext) = True Then

                If tmpClient IsNot Nothing Then
                    VisualiserClient(tmpClient)
                End If

            Else
                ' Shown even when no row is selected, since the rights are checked before the
                ' selection.
                MessageBox.Show(galrarix.soltetia.CoreStd.UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(galrarix.soltetia.CoreStd.UtilisateurDroitEnum.CanShowClient))

            End If

            Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged

        ' Buttons are enabled only for exactly one selected bound row, the same condition
        ' GetSelectedClient uses.
        Dim tmpNbRows As Int32 = DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected)
        If tmpNbRows = 1 Then

            Dim tmpClient As galrarix.soltetia.CoreStd.Client = GetSelectedClient()
            If tmpClient IsNot Nothing Then

                btnModifier.Enabled = True

                ' A client that uses the software can be edited but never deleted from here.
                If tmpClient.EstUtilisatriceDuLogiciel = True Then
                    btnSupprimer.Enabled = False
                Else
                    btnSupprimer.Enabled = True
                End If

            Else
                btnModifier.Enabled = False
                btnSupprimer.Enabled = False
            End If
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

#End Region

#Region "IContainable"

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        ' Lets the container accept with no checks.
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        ' Lets the container close with no checks.
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            'fournit des information nécessaire à l'affichage de l'UC
            Dim prop As New ContainableProperties
            prop.AffichageBoutonFermer = True
            prop.Title = m_TitreFormulaire
            Return prop
        End Get

    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            ' The same events object is returned on every read.
            Return myEvents
        End Get
    End Property

    Public Sub PerformLoad()
        AppliqueRestrictionPro()
    End Sub

    Private Sub AppliqueRestrictionPro()
        ' Overwrites any value set through AutorisePro and reads AppContext, which must already be
        ' set.
        m_AutorisePro = svcInstaller.GetAutaurisationPro(m_AppContext.CurrentUserRegister)
    End Sub

#End Region

End Class
