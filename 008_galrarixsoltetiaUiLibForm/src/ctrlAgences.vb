' Lists agencies in a grid and lets the user create, edit, delete or view one through a CtrlAgence
' shown in a modal FrmContainer. The grid is bound to m_Agences, which ShowAgences loads from the
' agency service. Each action first checks a user right against m_AppContext, so AppContext should
' be set before the buttons are used, and ShowAgences must run before Ajouter or Supprimer because
' they add to and remove from m_Agences. Create and edit also show a second container with a
' progress bar that steps from 0 to 10 as the service calls finish. Changes are sent to the
' services first and then mirrored in the bound list so the grid follows.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports System.ComponentModel

''' <summary>
''' Control sur la gestion des agences
''' </summary>
Public Class CtrlAgences
    Implements IContainable ' On implémente l'interface

#Region "Membres"

    ''' <summary>
    ''' Bound source of the grid, created by ShowAgences and Nothing before that; Add and Remove on
    ''' it update the grid rows through the binding.
    ''' </summary>
    Private m_Agences As BindingList(Of Agence)
    ''' <summary>
    ''' Called after a successful insert to create the chantier tied to the new agency.
    ''' </summary>
    Private m_ChantierHelper As New ChantierHelper
    ''' <summary>
    ''' Service instances are created once in the constructor and reused by every action.
    ''' </summary>
    Private svcAgence As IServiceAgence
    Private svcChantier As IServiceChantier
    Private svcAdresse As IServiceLocalisation
    Private svcEvt As IServiceEvenement

    ''' <summary>
    ''' Evaluates the CanCreate and CanShow rights against m_AppContext before each action.
    ''' </summary>
    Private m_UserDroitHelper As New UtilisateurDroitHelper
    ''' <summary>
    ''' Context passed to every rights check and to each CtrlAgence; set through the AppContext
    ''' property.
    ''' </summary>
    Private m_AppContext As ParametrageGeneral

    ''' <summary>
    ''' Column fields are kept so CreateColumns can adjust the Libelle column after it is created.
    ''' </summary>
    Private colIdAgence As DataGridViewTextBoxColumn
    Private colLibelle As DataGridViewTextBoxColumn
    Private colRemarque As DataGridViewTextBoxColumn

#End Region

#Region "Constructeur"

    ''' <summary>
    ''' Constructeur par défaut
    ''' </summary>
    Public Sub New()
        ' InitializeComponent must run before the grid settings below, because DataGridView1 is
        ' created there.
        MyBase.New()
        InitializeComponent()
        svcAgence = ServiceFactory.CreateServiceAgence
        svcChantier = ServiceFactory.CreateServiceChantier
        svcAdresse = ServiceFactory.CreateServiceLocalisation
        svcEvt = ServiceFactory.CreateServiceEvenement
        ' With auto generation off, binding the list in ShowAgences shows only the three columns
        ' built by CreateColumns, not every public property of Agence.
        DataGridView1.AutoGenerateColumns = False
        ' Alternating Colors Row
        DataGridView1.EnableHeadersVisualStyles = False
        ' Rows alternate between Bisque and Beige.
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Columns are added here, while the data is bound later by ShowAgences.
        CreateColumns()

    End Sub

#End Region

#Region "Ajouter"

    ''' <summary>
    ''' Ajouter une agence
    ''' </summary>
    Private Sub btnAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAjouter.Click
        ' Any error that reaches this handler is shown in an error box titled after the action.
        Try
            Me.Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Creer une agence
    ''' </summary>
    Public Sub Ajouter()

        Try
            ' Creation requires CanCreate; without it only a message about the missing right is
            ' shown.
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreate, m_AppContext) = True Then

                ' Creation du container de progress bar
                Dim ctlProgressBar As New CtrlProgressBarSimple
                ' The bar runs from 0 to 10 in steps of 2 as each stage completes, and only the
                ' close button is offered.
                ctlProgressBar.ProgressBar1.Value = 0
                ctlProgressBar.ProgressBar1.Maximum = 10
                ctlProgressBar.TitreProgressBar = "Création Agence, veuillez patienter ..."
                ctlProgressBar.Label1.Text = ""
                ctlProgressBar.Label1.Visible = False
                ctlProgressBar.AfficheUniquementBoutonFermer = True
                ' Both containers sit in Using blocks, so they are disposed when the block ends,
                ' including when an exception jumps to the Catch.
                Using frmProgressContainer As New FrmContainer(ctlProgressBar)
                frmProgressContainer.FormBorderStyle = FormBorderStyle.FixedDialog
                frmProgressContainer.StartPosition = FormStartPosition.CenterScreen

                ' creation du control d'affichage des infos agence
                Dim ctlAgence As New CtrlAgence
                ' AppContext is assigned before PerformLoad so the loading control already has the
                ' context.
                ctlAgence.AppContext = Me.m_AppContext
                ' No CurrentAgence is assigned here, unlike Modifier, so the dialog opens without
                ' an existing agency.
                ctlAgence.PerformLoad()

                ' contient le control 
                ' PAS D'OK car cet agence n'est pas obligatoirement une agence qui va être affecté à
                ' l'utilisatur loggué ( TEST : Utilisateur par défaut)
                ' Si cet agence devient l'agence principale de travail, il faudra donc reloguer, comme
                ' si on change d'utilisateur.
                Using frmAgenceContainer As New FrmContainer(ctlAgence)
                ' Only OK continues; any other result leaves the data and the list unchanged.
                If frmAgenceContainer.ShowDialog = DialogResult.OK Then

                    ' Show is non-modal, so the code below keeps running while the progress box
                    ' stays visible.
                    frmProgressContainer.Show()
                    DirectCast(frmProgressContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2

                    ' updateAgence is called before CurrentAgence is read, so the agency taken
                    ' next reflects the dialog after that call.
                    ctlAgence.updateAgence()
                    DirectCast(frmProgressContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
                    Dim tmpAgence As Agence = ctlAgence.CurrentAgence
                    DirectCast(frmProgressContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6

                    ' creation de l'agence
                    tmpAgence.IdAgence = svcAgence.InsertAgence(tmpAgence)
                    DirectCast(frmProgressContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6

                    ' The value returned by InsertAgence is taken as the new id; zero or less
                    ' skips the chantier creation, but the agency is still added to the list
                    ' below.
                    If tmpAgence.IdAgence > 0 Then
                        ' maj du chantier Agence 
                        m_ChantierHelper.CreateChantierForAgence(tmpAgence)
                        DirectCast(frmProgressContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8

                    End If
                    DirectCast(frmProgressContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
                    ' maj de la collection
                    m_Agences.Add(tmpAgence)

                    ' The progress box is hidden here and then disposed when the Using block ends.
                    frmProgressContainer.Hide()

                End If
                End Using
                End Using
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreate))
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur :" & ex.Message)
        End Try


    End Sub

#End Region


#Region "Modifier"

    ''' <summary>
    ''' Action du bouton modifier: si une ligne est selectionnée
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnModifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifier.Click
        ' GetSelectedAgence returns Nothing unless exactly one bound row is selected, so the
        ' button does nothing otherwise.
        Try
            Dim tmpAgence As Agence = GetSelectedAgence()
            If Not tmpAgence Is Nothing Then
                Modifier(tmpAgence)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Mise à jour de l'agence
    ''' </summary>
    ''' <param name="tmpAgence"></param>
    Public Sub Modifier(tmpAgence As Agence)
        Try

            ' Editing is gated by the CanCreate right, the same right used for creation and
            ' deletion.
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreate, m_AppContext) = True Then

                ' Creation du container de progress bar
                Dim ctlProgressBar As New CtrlProgressBarSimple
                ctlProgressBar.ProgressBar1.Value = 0
                ctlProgressBar.ProgressBar1.Maximum = 10
                ctlProgressBar.TitreProgressBar = "Mise à jour du Agence, veuillez patienter ..."
                ctlProgressBar.Label1.Text = ""
                ctlProgressBar.Label1.Visible = False
                ctlProgressBar.AfficheUniquementBoutonFermer = True
                Using frmProgressContainer As New FrmContainer(ctlProgressBar)
                frmProgressContainer.FormBorderStyle = FormBorderStyle.FixedDialog
                frmProgressContainer.StartPosition = FormStartPosition.CenterScreen

                ' creation du control d'affichage des infos agence
                Dim ctlAgence As New CtrlAgence
                ' The dialog receives the bound list item itself, set before PerformLoad and
                ' ShowAgence so it opens filled with that agency's values.
                ctlAgence.CurrentAgence = tmpAgence
                ctlAgence.AppContext = m_AppContext
                ctlAgence.PerformLoad()
                ctlAgence.ShowAgence()
                ' contient le control 
                Using frmAgenceContainer As New FrmContainer(ctlAgence)
                If frmAgenceContainer.ShowDialog = DialogResult.OK Then

                    frmProgressContainer.Show()
                    DirectCast(frmProgressContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2

                    ctlAgence.updateAgence()
                    ' tmpAgence now refers to whatever the control holds after updateAgence, and
                    ' that object is what gets saved.
                    tmpAgence = ctlAgence.CurrentAgence
                    DirectCast(frmProgressContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6

                    Try
                        ' Throw below re-raises the same exception to the outer Catch, which
                        ' displays it after the Using blocks dispose both containers.
                        svcAgence.UpdateAgence(tmpAgence)
                    Catch
                        ' The bound item already holds the dialog values; reload so the grid matches the store.
                        ShowAgences()
                        Throw
                    End Try
                    DirectCast(frmProgressContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10

                    frmProgressContainer.Hide()
                    ' Repaints the grid so the edited values of the bound item are displayed.
                    Me.DataGridView1.Refresh()

                End If
                End Using
                End Using
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreate))
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur :" & ex.Message)
        End Try
    End Sub

#End Region

#Region "Supprimer"

    ''' <summary>
    ''' Supprimer l'agence selectionnée
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupprimer.Click
        Try
            ' Same single-selection rule as the Modifier button.
            Dim tmpAgence As Agence = GetSelectedAgence()
            If Not tmpAgence Is Nothing Then
                Supprimer(tmpAgence)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Suppression de l'agence
    ''' </summary>
    ''' <param name="tmpAgence"></param>
    Public Sub Supprimer(tmpAgence As Agence)
        Try
            ' Deletion is also gated by the CanCreate right.
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreate, m_AppContext) = True Then

                Dim message As String = String.Format("Confirmez-vous la suppression de l'agence sélectionnée ({0})?", tmpAgence.Libelle)
                ' The agency with id 1 is refused before any prompt; according to the message,
                ' chantiers of a deleted agency are moved to it.
                If (tmpAgence.IdAgence = 1) Then
                    message = String.Format("Cette Agence peut être modifiée mais ne peut pas être supprimée")
                    MessageBox.Show(message, "Erreur suppression", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    message = String.Format("Confirmez-vous la suppression de l'agence sélectionnée ({0})?", tmpAgence.Libelle)
                    message += Environment.NewLine + Environment.NewLine + "Tous les chantiers liés à cette agence seront rattachés automatiquement à l'agence n°1 !"
                    ' Button2 (No) is the default, so pressing Enter does not confirm the
                    ' deletion.
                    If (MessageBox.Show(message, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
                        ' Each of the four service calls below takes the agency's id, and
                        ' DeleteAgence runs last. If one call throws, the
                        ' later calls are skipped, the row stays in the list and the error appears
                        ' only as a message.
                        svcChantier.TransfertAllChantierAgenceInAgence1(tmpAgence.IdAgence)
                        ' maj des evenements 
                        svcEvt.UpdateAgenceDepartRetourSuiteDeleteAgence(tmpAgence.IdAgence)
                        ' maj des items
                        Dim svcItem As IServiceItem
                        ' The item service is created locally, only for this one call.
                        svcItem = ServiceFactory.CreateServiceItem
                        ' Items located at this agency are updated by id before the agency itself
                        ' is deleted.
                        svcItem.UpdateEmplacementItemSuiteSuppressionAgence(tmpAgence.IdAgence)
                        svcAgence.DeleteAgence(tmpAgence)
                        ' maj de la collection
                        m_Agences.Remove(tmpAgence)
                    End If
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreate))
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur :" & ex.Message)
        End Try
    End Sub

#End Region

#Region "Visualiser"

    ''' <summary>
    ''' Visualiser un agence
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnVisualiser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnVisualiser.Click
        Try
            Me.Visualiser()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Visualiser", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Visualiser l'agence selectionnée
    ''' </summary>
    Private Sub Visualiser()
        Try

            ' Viewing needs only the CanShow right.
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShow, m_AppContext) = True Then
                ' The wait cursor covers the dialog load and is set back to the default
                ' afterwards.
                Cursor.Current = Windows.Forms.Cursors.WaitCursor
                Dim tmpAgence As Agence = GetSelectedAgence()
                If Not tmpAgence Is Nothing Then
                    VisualiserAgence(tmpAgence)
                End If
                Cursor.Current = Windows.Forms.Cursors.Default
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShow))
            End If
        Catch ex As Exception
            ' ToString shows the full exception text, including the stack trace.
            MessageBox.Show(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Visualiser un agence
    ''' </summary>
    ''' <param name="_tmpAgence"></param>
    Private Sub VisualiserAgence(_tmpAgence As Agence)
        Try
            ' creation du control d'affichage des infos agence
            Dim ctlAgence As New CtrlAgence
            ' The selected bound item is passed in, then PerformLoad and ShowAgence fill the
            ' dialog with it.
            ctlAgence.CurrentAgence = _tmpAgence
            ctlAgence.AppContext = Me.m_AppContext
            ctlAgence.PerformLoad()

            ctlAgence.ShowAgence()

            ' contient le control 
            Using frmAgenceContainer As New FrmContainer(ctlAgence)
            ' The dialog result is not used; viewing saves nothing.
            If frmAgenceContainer.ShowDialog = DialogResult.OK Then

            End If
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        End Try


    End Sub

#End Region

#Region "DataGrid Creation"

    ''' <summary>
    ''' Create a binded text column
    ''' </summary>
    ''' <param name="name">name of column</param>
    ''' <param name="headerText">column header text</param>
    ''' <param name="boundProperty">property bound to column</param>
    ''' <returns>New text column.</returns>
    Public Function CreateColumn(name As String, headerText As String, boundProperty As String) As DataGridViewTextBoxColumn

        ' Builds a text column whose DataPropertyName links it to the Agence property named by
        ' boundProperty; AllCells sizes its width to fit the header and every cell.
        Dim col As New DataGridViewTextBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Return col
    End Function

    Public Sub CreateColumns()
        colIdAgence = CreateColumn("colIdAgence", "N° Agence", "idAgence")
        colLibelle = CreateColumn("colIdLibelle", "Libellé", "Libelle")
        colRemarque = CreateColumn("colRemarque", "Remarque", "Remarque")

        ' The minimum width is a fifth of the grid width at construction time, for example 503
        ' pixels / 5 = 100.6, rounded by CInt to 101. Fill then gives this column the remaining
        ' width.
        colLibelle.MinimumWidth = CInt(DataGridView1.Width / 5)
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' Display the columns
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colIdAgence, colLibelle, colRemarque})
    End Sub

    ''' <summary>
    ''' Checkbox counterpart of CreateColumn, with the cell content centered.
    ''' </summary>
    Private Function CreateCheckBoxColumn(name As String, headerText As String, boundProperty As String) As DataGridViewCheckBoxColumn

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
    ''' Replaces the whole list with a fresh one from the service and rebinds it, which rebuilds the
    ''' grid rows. Modifier calls this after a failed update to discard the edited values.
    ''' </summary>
    Public Sub ShowAgences()
        m_Agences = New BindingList(Of Agence)(svcAgence.GetAgenceList())
        DataGridView1.DataSource = m_Agences
    End Sub


    ''' <summary>
    ''' Returns the bound item only when exactly one row is selected and has a data item. The
    ''' DirectCast relies on every bound item being an Agence.
    ''' </summary>
    Private Function GetSelectedAgence() As Agence
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim row As DataGridViewRow = DataGridView1.SelectedRows.Item(0)
            If Not row.DataBoundItem Is Nothing Then
                Return DirectCast(row.DataBoundItem(), Agence)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' A double click opens the editor with CanCreate, otherwise the read-only view with CanShow,
    ''' otherwise a message; with no single selection nothing opens.
    ''' </summary>
    Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Dim tmpAgence As Agence = GetSelectedAgence()
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreate, m_AppContext) = True Then
                If Not tmpAgence Is Nothing Then
                    Modifier(tmpAgence)
                End If
            Else
                If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShow, m_AppContext) = True Then
                    If Not tmpAgence Is Nothing Then
                        VisualiserAgence(tmpAgence)
                    End If
                Else
                    MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShow))
                End If
            End If
            Cursor.Current = Windows.Forms.Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' Edit and delete are enabled only for exactly one selected row, matching what
        ' GetSelectedAgence requires.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Context used for the rights checks and forwarded to every CtrlAgence this control opens.
    ''' </summary>
    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    ''' <summary>
    ''' Has an empty body; the grid is filled by ShowAgences instead.
    ''' </summary>
    Public Sub Performload()

    End Sub

#Region "Interface contracted members"

    ''' <summary>
    ''' Returning True lets the host accept OK without any validation.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    ''' <summary>
    ''' Returning True means the host's close is never vetoed.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' Titre de la forme
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new ContainableProperties with the fixed title and the close button is built on
            ' each read.
            Dim oProp As New ContainableProperties
            oProp.AffichageBoutonFermer = True
            oProp.Title = "Gestion des Agences..."
            oProp.AffichageBoutonFermer = True
            Return oProp
        End Get
    End Property

    ' custome events
    Private myEvents As ContainableEvents = New ContainableEvents()
    ''' <summary>
    ''' Returns the same ContainableEvents instance every time, created together with the control,
    ''' so handlers attached by the host stay attached.
    ''' </summary>
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property

#End Region

End Class
