' Lists item placements in a grid bound to a BindingList that the item service fills. Users can
' add, edit, delete or view one entry through a CtrlItemEmplacement dialog hosted in a
' FrmContainer. AppContext must be set before ShowItemEmplacements or any action, because the
' rights checks, the dialogs and the label lookups all read it. Add, edit and delete first check a
' user right, then call the service, and only afterwards update the bound list or repaint so the
' grid follows the store. The row selection enables the edit and delete buttons and chooses
' between edit and view on double-click.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd

Public Class CtrlItemEmplacements
    Implements IContainable

    ''' <summary>
    ''' Created and replaced by ShowItemEmplacements and bound as the grid's DataSource. Ajouter and
    ''' Supprimer add to it or remove from it, so ShowItemEmplacements must have run before them, or
    ''' they fail with an error shown to the user.
    ''' </summary>
    Private m_ItemEmplacements As BindingList(Of ItemEmplacement)
    Private svcItem As galrarix.soltetia.ServiceStd.IServiceItem
    Private svcAgence As galrarix.soltetia.ServiceStd.IServiceAgence
    'DROIT
    Private m_UserDroitHelper As ServiceStd.UtilisateurDroitHelper = New ServiceStd.UtilisateurDroitHelper
    'Parametrage APPLICATION - Contexte
    Private m_AppContext As CoreStd.ParametrageGeneral
    ''' <summary>
    ''' Passed to GetItemEmplacementList on each reload. A new value takes effect only at the next
    ''' ShowItemEmplacements call.
    ''' </summary>
    Private m_AfficherUniquementEmplacementManuel As Boolean = True
    ''' <summary>
    ''' Supplies the agency and item lookup lists used for display labels, and is handed to every
    ''' rights check and every child dialog.
    ''' </summary>
    Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property
    Public Property AfficherUniquementEmplacementManuel As Boolean
        Get
            Return m_AfficherUniquementEmplacementManuel
        End Get
        Set(value As Boolean)
            m_AfficherUniquementEmplacementManuel = value
        End Set
    End Property

#Region "Constructeur"
    Sub Performload()

    End Sub
    'Déclaration des colonnes
    Dim colIdItemEmplacement As DataGridViewTextBoxColumn
    Dim colIdItem As DataGridViewTextBoxColumn
    Dim colIdAgence As DataGridViewTextBoxColumn
    Dim colEvtLier As DataGridViewTextBoxColumn
    Dim colDateAffectation As DataGridViewTextBoxColumn
    Dim colRemarque As DataGridViewTextBoxColumn


    ''' <summary>
    ''' Builds the service instances and the grid layout only. No rows exist until
    ''' ShowItemEmplacements is called.
    ''' </summary>
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Me.svcItem = ServiceStd.ServiceFactory.CreateServiceItem()
        Me.svcAgence = ServiceStd.ServiceFactory.CreateServiceAgence()
        'Supprime la gille automatique ( Sinon création automatique des colonnes ) 
        DataGridView1.AutoGenerateColumns = False
        'Empêcher l'en-tête de se colorer
        DataGridView1.EnableHeadersVisualStyles = False
        'Couleur des lignes 
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' With AutoGenerateColumns off, binding shows only the columns added here, matched to
        ' ItemEmplacement properties by DataPropertyName.
        CreateColumns()

    End Sub
#End Region


#Region "Sub Ajouter/Modifier/Supprimer"


    ''' <summary>
    ''' Each button handler catches anything its action throws and shows the message titled with the
    ''' action name.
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
            ' Nothing comes back unless exactly one row is selected, so clicking with zero or
            ' several rows selected does nothing.
            Dim ItemEmplacementSelectionner As ItemEmplacement = GetSelectedItemEmplacement()
            If Not ItemEmplacementSelectionner Is Nothing Then Modifier(ItemEmplacementSelectionner)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim ItemEmplacementSelectionner As ItemEmplacement = GetSelectedItemEmplacement()
            If Not ItemEmplacementSelectionner Is Nothing Then Supprimer(ItemEmplacementSelectionner)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub BtnVisualiser_Click(sender As Object, e As EventArgs) Handles BtnVisualiser.Click
        Try
            Visualiser()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Visualiser", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Needs the CanCreateEvt right. The dialog opens empty, and only an OK result leads to an
    ''' insert.
    ''' </summary>
    Public Sub Ajouter()
        Try
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateEvt, m_AppContext) _
            Then
                ' The progress form is prepared before the dialog but is shown only after OK,
                ' while the save runs. With Maximum 10, the values 2, 4, 6 and 10 mark the stages
                ' commit, labels, insert and done.
                Dim pCtrlProgressBar = New CtrlProgressBarSimple()
                pCtrlProgressBar.ProgressBar1.Value = 0
                pCtrlProgressBar.ProgressBar1.Maximum = 10
                pCtrlProgressBar.TitreProgressBar = "Création Emplacement, veuillez patienter ..."
                pCtrlProgressBar.Label1.Text = ""
                pCtrlProgressBar.Label1.Visible = False
                pCtrlProgressBar.AfficheUniquementBoutonFermer = True
                Dim pFrmProgressBar As FrmContainer = New FrmContainer(pCtrlProgressBar)
                pFrmProgressBar.FormBorderStyle = FormBorderStyle.FixedDialog
                pFrmProgressBar.StartPosition = FormStartPosition.CenterScreen

                Dim tmpCtrlItemEmplacement As CtrlItemEmplacement = New CtrlItemEmplacement()
                tmpCtrlItemEmplacement.AppContext = m_AppContext
                tmpCtrlItemEmplacement.PerformLoad()
                ' All reads from tmpCtrlItemEmplacement stay inside this Using block, so they
                ' happen before the dialog form is disposed.
                Using pFrmItemEmplacement As FrmContainer = New FrmContainer(tmpCtrlItemEmplacement)
                Dim pResult As DialogResult = pFrmItemEmplacement.ShowDialog()

                If pResult = DialogResult.OK Then
                    pFrmProgressBar.Show()
                    Try
                    CType(pFrmProgressBar.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
                    ' Called before CurrentItemEmplacement is read, so the object taken next
                    ' reflects what was entered in the dialog.
                    tmpCtrlItemEmplacement.updateItemEmplacement()
                    CType(pFrmProgressBar.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
                    Dim tmpItemEmplacement = tmpCtrlItemEmplacement.CurrentItemEmplacement
                    ' The grid shows LibelleAgence and LibelleItem rather than the ids, so both
                    ' labels are resolved from the cached lists before the row is added.
                    tmpItemEmplacement.LibelleAgence = m_AppContext.LstAllAgence.GetById(tmpItemEmplacement.IdAgence).Libelle
                    tmpItemEmplacement.LibelleItem = m_AppContext.LstAllItem.getById(tmpItemEmplacement.IdItem).Libelle
                    CType(pFrmProgressBar.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
                    ' InsertEmplacement returns the new Id, which is stored on the object. The Add
                    ' below runs only if the insert succeeded, so a failed insert leaves the grid
                    ' unchanged.
                    tmpItemEmplacement.Id = svcItem.InsertEmplacement(tmpItemEmplacement)
                    CType(pFrmProgressBar.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
                    m_ItemEmplacements.Add(tmpItemEmplacement)
                    Finally
                    pFrmProgressBar.Hide()
                    pFrmProgressBar.Dispose()
                    End Try
                End If
                End Using
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateEvt))
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur :" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' tmpItemEmplacement is the grid's bound object. The dialog receives that same instance as
    ''' CurrentItemEmplacement and loads it for editing.
    ''' </summary>
    Public Sub Modifier(ByVal tmpItemEmplacement As ItemEmplacement)
        Try
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateEvt, m_AppContext) _
            Then
                Dim pCtrlProgressBar = New CtrlProgressBarSimple()
                pCtrlProgressBar.ProgressBar1.Value = 0
                pCtrlProgressBar.ProgressBar1.Maximum = 10
                pCtrlProgressBar.TitreProgressBar = "Mise à jour emplacement, veuillez patienter ..."
                pCtrlProgressBar.Label1.Text = ""
                pCtrlProgressBar.Label1.Visible = False
                pCtrlProgressBar.AfficheUniquementBoutonFermer = True
                Dim pFrmProgressBar As FrmContainer = New FrmContainer(pCtrlProgressBar)
                pFrmProgressBar.FormBorderStyle = FormBorderStyle.FixedDialog
                pFrmProgressBar.StartPosition = FormStartPosition.CenterScreen
                Dim tmpCtrlItemEmplacement As CtrlItemEmplacement = New CtrlItemEmplacement()
                tmpCtrlItemEmplacement.CurrentItemEmplacement = tmpItemEmplacement
                tmpCtrlItemEmplacement.AppContext = m_AppContext
                tmpCtrlItemEmplacement.PerformLoad()
                tmpCtrlItemEmplacement.ShowItemEmplacement()
                Using pFrmItemEmplacement As FrmContainer = New FrmContainer(tmpCtrlItemEmplacement)
                Dim pResult As DialogResult = pFrmItemEmplacement.ShowDialog()
                If pResult = DialogResult.OK Then
                    pFrmProgressBar.Show()
                    Try
                    CType(pFrmProgressBar.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
                    tmpCtrlItemEmplacement.updateItemEmplacement()
                    ' Reassigned to whatever the dialog holds after updateItemEmplacement, and
                    ' that object is what gets sent to the service.
                    tmpItemEmplacement = tmpCtrlItemEmplacement.CurrentItemEmplacement
                    CType(pFrmProgressBar.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
                    'Update en base
                    Try
                        ' On failure the whole list is reloaded, which replaces m_ItemEmplacements
                        ' and the DataSource. Rethrowing lets the Finally close the progress form
                        ' and the outer handler show the error.
                        svcItem.UpdateEmplacement(tmpItemEmplacement)
                    Catch
                        ' The bound item already holds the dialog values; reload so the grid matches the store.
                        ShowItemEmplacements()
                        Throw
                    End Try

                    ' Labels are recomputed only after a successful update, because the agency or
                    ' item id may have changed in the dialog.
                    tmpItemEmplacement.LibelleAgence = m_AppContext.LstAllAgence.GetById(tmpItemEmplacement.IdAgence).Libelle
                    tmpItemEmplacement.LibelleItem = m_AppContext.LstAllItem.getById(tmpItemEmplacement.IdItem).Libelle
                    CType(pFrmProgressBar.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
                    Finally
                    pFrmProgressBar.Hide()
                    pFrmProgressBar.Dispose()
                    End Try
                    ' The edited object stays in the list rather than being re-added, so the grid
                    ' is repainted to show its changed values.
                    DataGridView1.Refresh()
                End If
                End Using
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateEvt))
            End If

        Catch ex As Exception
            MessageBox.Show("Erreur :" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletion needs the same CanCreateEvt right as add and edit.
    ''' </summary>
    Public Sub Supprimer(ByVal tmpItemRetour As ItemEmplacement)
        Try
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateEvt, m_AppContext) _
            Then
                Dim msg As String = String.Format("Confirmez-vous la suppression de l'élément sélectionné ({0})?", tmpItemRetour.LibelleItem.ToString())
                ' Button2 makes No the default answer, so pressing Enter does not delete.
                Dim result As DialogResult = MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If result = DialogResult.Yes Then
                    ' The service delete runs first. The row leaves the bound list only after it
                    ' returns, so a failed delete keeps the row visible.
                    svcItem.DeleteEmplacement(tmpItemRetour)
                    m_ItemEmplacements.Remove(tmpItemRetour)
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateEvt))
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur :" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Needs the CanShowEvt right and acts on the single selected row, if there is one.
    ''' </summary>
    Private Sub Visualiser()
        Try
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowEvt, m_AppContext) _
            Then
                Cursor.Current = Cursors.WaitCursor
                Dim ItememplacementSelectionner As ItemEmplacement = GetSelectedItemEmplacement()
                If Not ItememplacementSelectionner Is Nothing Then VisualiserItemEmplacement(ItememplacementSelectionner)
                Cursor.Current = Cursors.Default
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowEvt))
            End If
        Catch ex As Exception
            ' Shows the full exception text, including the stack trace, instead of only the
            ' message.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the same dialog preloaded with the entry. The dialog result is not acted on and no
    ''' service call is made. It is reached from Visualiser and from a double-click, and both check
    ''' CanShowEvt first.
    ''' </summary>
    Private Sub VisualiserItemEmplacement(ByVal _tmpItemEmplacement As ItemEmplacement)
        Try
            Dim tmpCtrlItemEmplacement As CtrlItemEmplacement = New CtrlItemEmplacement()
            tmpCtrlItemEmplacement.CurrentItemEmplacement = _tmpItemEmplacement
            tmpCtrlItemEmplacement.AppContext = m_AppContext
            tmpCtrlItemEmplacement.PerformLoad()
            tmpCtrlItemEmplacement.ShowItemEmplacement()
            Using pFrmItemEmplacement As FrmContainer = New FrmContainer(tmpCtrlItemEmplacement)
            Dim pResult As DialogResult = pFrmItemEmplacement.ShowDialog()
            If pResult = DialogResult.OK Then
            End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
#End Region

#Region "Attribut COLUMNS"
    'Ajout des colonnes à mon DataGridView ( Nom affichage , Libellé en-tête , Nom propriétés )
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
        ' DataPropertyName ties the column to an ItemEmplacement property, and AllCells sizes it
        ' to its widest content.
        Dim column As New DataGridViewTextBoxColumn()
        column.Name = name
        column.DataPropertyName = boundProperty
        column.HeaderText = headerText
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Return column
    End Function
    Public Sub CreateColumns()
        colIdItemEmplacement = CreateColumn("colIdItemEmplacement", "N°", "Id")
        colIdItem = CreateColumn("colIdItem", "Bien / Matériel", "LibelleItem")
        colIdAgence = CreateColumn("colIdAgence", "Agence", "LibelleAgence")
        colEvtLier = CreateColumn("colEvtLier", "N° location lié", "IdEvt")
        colDateAffectation = CreateColumn("colDateAffectation", "Date d'effet", "DateAffectation")
        colRemarque = CreateColumn("colRemarque", "Remarque", "Remarque")
        colRemarque.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' The order in this array sets the display order: item, agency, date, remark. Remarque,
        ' set to Fill, takes whatever width is left.
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colIdItem, colIdAgence, colDateAffectation, colRemarque})
    End Sub

    Private Function CreateCheckBoxColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewCheckBoxColumn
        ' Built like CreateColumn, but with its cells centered.
        Dim column As New DataGridViewCheckBoxColumn()
        column.Name = name
        column.DataPropertyName = boundProperty
        column.HeaderText = headerText
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        'Code Alignement
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        'Retour de ma colonne
        Return column
    End Function
#End Region

#Region "Load :Affichage"
    Public Sub ShowItemEmplacements()

        ' Fetches a fresh list on every call, filtered by AfficherUniquementEmplacementManuel. Any
        ' object references taken from an earlier list are no longer the ones shown.
        m_ItemEmplacements = New BindingList(Of ItemEmplacement)(Me.svcItem.GetItemEmplacementList(m_AfficherUniquementEmplacementManuel))
        ' Labels are filled only when both lookup lists are present and non-empty. For example,
        ' with an empty LstAllItem no labels are set, and rows show whatever label values the
        ' service returned.
        If Not m_AppContext.LstAllAgence Is Nothing _
            AndAlso m_AppContext.LstAllAgence.Count > 0 _
            AndAlso Not m_AppContext.LstAllItem Is Nothing _
            AndAlso m_AppContext.LstAllItem.Count > 0 _
            Then
            If Not m_ItemEmplacements Is Nothing AndAlso m_ItemEmplacements.Count > 0 Then
                For Each tmpItemEmplacement As ItemEmplacement In m_ItemEmplacements
                    tmpItemEmplacement.LibelleAgence = m_AppContext.LstAllAgence.GetById(tmpItemEmplacement.IdAgence).Libelle
                    tmpItemEmplacement.LibelleItem = m_AppContext.LstAllItem.getById(tmpItemEmplacement.IdItem).Libelle
                Next
            End If
        End If
        ' Rebinding here makes the grid show the newly created list.
        DataGridView1.DataSource = m_ItemEmplacements
    End Sub
#End Region
#Region "Gestion Sélection du DataGrid et chargement des données "


    ''' <summary>
    ''' The selected count must be exactly 1, the same rule the edit and delete buttons use. A row
    ''' without a bound object, such as the new-row placeholder, yields Nothing.
    ''' </summary>
    Private Function GetSelectedItemEmplacement() As ItemEmplacement
        'Récupération de l'item sélectionner

        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim myRow As DataGridViewRow = DataGridView1.SelectedRows(0)
            If Not myRow.DataBoundItem Is Nothing Then
                ' The bound object is returned as ItemEmplacement through an implicit conversion.
                Return myRow.DataBoundItem
            End If
        End If
        Return Nothing

    End Function

    Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim ItememplacementSelectionner As ItemEmplacement = GetSelectedItemEmplacement()
            ' Editing wins when the user may create. Otherwise viewing is offered if the user may
            ' only show, and the insufficient-rights message appears only when neither right
            ' holds.
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateEvt, m_AppContext) _
            Then
                If Not ItememplacementSelectionner Is Nothing Then Modifier(ItememplacementSelectionner)
            ElseIf m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowEvt, m_AppContext) Then
                If Not ItememplacementSelectionner Is Nothing Then VisualiserItemEmplacement(ItememplacementSelectionner)
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowEvt))
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' Edit and delete are enabled only with exactly one selected row, matching
        ' GetSelectedItemEmplacement. The view button is not toggled here.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        ' Returns True with no validation, so the container is never held back on OK.
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' Builds a new ContainableProperties object on each read, with the close button and title set.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim prop As New ContainableProperties()
            prop.AffichageBoutonFermer = True
            prop.Title = "Gestion manuelle des emplacements..."
            prop.AffichageBoutonFermer = True
            Return prop
        End Get
    End Property

    ''' <summary>
    ''' A single instance is kept and returned on every read, so handlers attached to it by the
    ''' container stay in place.
    ''' </summary>
    Private myEvents As New ContainableEvents
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
#End Region

End Class
