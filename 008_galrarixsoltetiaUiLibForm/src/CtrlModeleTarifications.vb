Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

''' <summary>
''' Lists the pricing models of one source (rental or delivery) and adds, edits or deletes them
''' through CtrlModeleTarificationLocation or CtrlModeleTarificationLivraison.
''' </summary>
Public Class CtrlModeleTarifications : Implements IContainable

    ''' <summary>
    ''' Bound to the grid; built only by ShowModeleTarificationsBySourceModele, which must run
    ''' before Ajouter or Supprimer add to or remove from it.
    ''' </summary>
    Private m_ModeleTarifications As BindingList(Of ModeleTarification)
    ''' <summary>
    ''' Chooses the edit control, the window title and which models are loaded.
    ''' </summary>
    Private m_SourceModele As SourceModeleTarificationEnum
    Private svc As IServiceModeleTarification

    ''' <summary>
    ''' Handed to each edit control that CreateCtrlModele builds.
    ''' </summary>
    Public Property AppContext As ParametrageGeneral

    Public Sub New(ByVal _sourceModele As SourceModeleTarificationEnum)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_SourceModele = _sourceModele
        ' The grid is set up here, but filled only when ShowModeleTarificationsBySourceModele is
        ' called.
        svc = ServiceFactory.CreateServiceModeleTarification()
        ' Le format de présentation de la grille
        DataGridView1.AutoGenerateColumns = False
        ' Turning visual styles off lets the grid's own header styles apply; rows alternate Bisque
        ' and Beige.
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Créer les colonnes
        CreateColumns()

    End Sub

    Private Sub btnAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAjouter.Click
        Try
            ' Any failure while adding is shown in a message box titled Ajouter.
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifier.Click
        Try
            Dim modele As ModeleTarification = GetSelectedModeleTarification()
            If modele IsNot Nothing Then
                Modifier(modele)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupprimer.Click
        Try
            Dim modele As ModeleTarification = GetSelectedModeleTarification()
            If modele IsNot Nothing Then
                Supprimer(modele)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "IContainable"

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim ret As ContainableProperties = New ContainableProperties
            ret.AffichageBoutonFermer = True
            ' Any source other than Livraison gets the rental title.
            If m_SourceModele = SourceModeleTarificationEnum.Livraison Then
                ret.Title = "Modèles de tarification livraison..."
            Else
                ret.Title = "Modèles de tarification location..."
            End If
            ' Only the close button is shown, since each change is saved as soon as its own dialog
            ' is accepted.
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
        ' Nothing remains to save when the window is accepted or closed.
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

#End Region

#Region "Traitements"

    ''' <summary>
    ''' The edit control of the list's source, loaded and, for an existing model, filled. Both
    ''' controls have the same members but for the Show method.
    ''' </summary>
    Private Function CreateCtrlModele(ByVal tmpModele As ModeleTarification) As Object
        ' Typed Object so the calls below are resolved at run time on either control.
        Dim ctrl As Object
        If m_SourceModele = SourceModeleTarificationEnum.Livraison Then
            ctrl = New CtrlModeleTarificationLivraison
        Else
            ctrl = New CtrlModeleTarificationLocation
        End If
        ctrl.AppContext = AppContext
        ' PerformLoad runs before the model is set, so the control is loaded before the Show
        ' method fills it.
        ctrl.PerformLoad()
        If tmpModele IsNot Nothing Then
            ctrl.CurrentModeleTarification = tmpModele
            If m_SourceModele = SourceModeleTarificationEnum.Livraison Then
                ctrl.ShowModeleTarificationLivraison()
            Else
                ctrl.ShowModeleTarificationLocation()
            End If
        End If
        Return ctrl
    End Function

    Public Sub Ajouter()
        Dim ctrl As Object = CreateCtrlModele(Nothing)

        ' Using disposes the container form once the dialog is closed.
        Using c As FrmContainer = New FrmContainer(ctrl)

        If c.ShowDialog() = DialogResult.OK Then
            ' Copies the dialog's values into CurrentModeleTarification before it is saved.
            ctrl.updateModeleTarification()
            ' InsertModeleTarification writes the new ids back into the model.
            Dim tmpModele As ModeleTarification = ctrl.CurrentModeleTarification
            svc.InsertModeleTarification(tmpModele)
            ' Added to the grid only after the insert returns without throwing.
            m_ModeleTarifications.Add(tmpModele)
        End If
        End Using
    End Sub

    Public Sub Modifier(ByVal tmpModele As ModeleTarification)
        Dim ctrl As Object = CreateCtrlModele(tmpModele)

        Using c As FrmContainer = New FrmContainer(ctrl)

        If c.ShowDialog() = DialogResult.OK Then
            ' For an existing model CurrentModeleTarification is the bound item, so this changes
            ' the grid's row before saving.
            ctrl.updateModeleTarification()
            Try
                svc.UpdateModeleTarification(ctrl.CurrentModeleTarification)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowModeleTarificationsBySourceModele()
                ' The exception still reaches the caller, which shows it.
                Throw
            End Try
            ' The edited object is the one already in the list, so a redraw shows the new values.
            DataGridView1.Refresh()
        End If
        End Using
    End Sub

    Public Sub Supprimer(ByVal tmpModele As ModeleTarification)
        Dim msg As String
        msg = String.Format("Confirmez-vous la suppression du modèle de tarification sélectionné ({0})?", tmpModele.Libelle)
        ' Button2 makes No the default answer.
        If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            svc.DeleteModeleTarification(tmpModele)
            ' Removed from the grid only after the delete returns without throwing.
            m_ModeleTarifications.Remove(tmpModele)
        End If
    End Sub

#End Region

#Region "Creation DataGridView Control"

    Dim colIdModele As DataGridViewTextBoxColumn
    Dim colLibelle As DataGridViewTextBoxColumn
    Dim colMontantBaseHT As DataGridViewTextBoxColumn
    Dim colEstDefaut As DataGridViewCheckBoxColumn

    ''' <summary>
    ''' Text columns size to all their cells; CreateColumns then makes Libellé fill the free width.
    ''' </summary>
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
        Dim col As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Return col
    End Function

    Private Function CreateCheckBoxColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewCheckBoxColumn
        Dim col As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        ' Check boxes are centred in their cells.
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

    Public Sub CreateColumns()
        colIdModele = Me.CreateColumn("colIdModele", "N° Modèle", "IdModele")
        colLibelle = Me.CreateColumn("colLibelle", "Libellé", "Libelle")
        colMontantBaseHT = Me.CreateColumn("colMontantBaseHT", "Tarif de base HT", "MontantBaseHT")
        colEstDefaut = Me.CreateCheckBoxColumn("colEstDefaut", "Par défaut", "EstModeleParDefaut")
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colIdModele, colLibelle, colMontantBaseHT, colEstDefaut})
    End Sub

#End Region

    Public Sub ShowModeleTarificationsBySourceModele()
        ' The model source is passed to the service as a Short; the SortableBindingList is what
        ' the grid's DataSource takes.
        m_ModeleTarifications = New SortableBindingList(Of ModeleTarification)(svc.GetModeleTarificationListBySourceModele(CShort(m_SourceModele)))
        DataGridView1.DataSource = m_ModeleTarifications
    End Sub

    Private Function GetSelectedModeleTarification() As ModeleTarification
        ' Exactly one selected row is needed; a row with no bound item also gives Nothing.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim row1 As DataGridViewRow = Me.DataGridView1.SelectedRows(0)
            If row1.DataBoundItem IsNot Nothing Then
                Return DirectCast(row1.DataBoundItem, ModeleTarification)
            End If
        End If
        Return Nothing
    End Function

    Private Sub DataGridView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            ' The wait cursor covers the lookup and the edit dialog opened from a double-click.
            Cursor.Current = Cursors.WaitCursor
            Dim modele As ModeleTarification = GetSelectedModeleTarification()
            If modele IsNot Nothing Then
                Modifier(modele)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' The double-click path shows the whole exception text, not only its message.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' Edit and delete stay enabled only while exactly one row is selected.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

End Class
