' Lists delivery vehicles from the vehicle service in a grid and lets the user add, edit or delete
' them through a modal container that hosts a single-vehicle control. The constructor gets the
' service and builds four fixed columns. ShowVehiculeLivraisons must then load the list, because
' Ajouter and Supprimer change m_VehiculeLivraisons directly. Each button or a double-click takes
' the one selected row, runs the matching action and reports any exception in a message box.
' Through IContainable the control describes itself to its host container and returns True for
' both OK and closing.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlVehiculeLivraisons : Implements IContainable


    ''' <summary>
    ''' Grid data source. It is replaced on each load and edited in place by add and delete, so the
    ''' grid follows without a reload.
    ''' </summary>
    Private m_VehiculeLivraisons As BindingList(Of VehiculeLivraison)
    Private svc As IServiceVehiculeLivraison

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        svc = ServiceFactory.CreateServiceVehiculeLivraison()
        ' Le format de présentation de la grille
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Créer les colonnes
        CreateColumns()

    End Sub


    Private Sub btnAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifier.Click
        Try
            Dim vehicule As VehiculeLivraison = GetSelectedVehiculeLivraison()

            ' The selection helper returns Nothing when zero or several rows are selected, so the
            ' click then does nothing.
            If vehicule IsNot Nothing Then
                Modifier(vehicule)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupprimer.Click
        Try
            Dim svl As VehiculeLivraison = GetSelectedVehiculeLivraison()

            If svl IsNot Nothing Then
                Supprimer(svl)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    #Region "IContainable"

    ''' <summary>
    ''' Builds a new settings object on every read: a close button, a title and no accept button.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim ret As ContainableProperties = New ContainableProperties
            ret.AffichageBoutonFermer = True
            ret.Title = "Véhicules de livraisons..."
            ret.NoAcceptBouton = True
            ret.AffichageBoutonFermer = True
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Created once and returned on each read, so the host always subscribes to the same instance.
    ''' </summary>
    Private myEvents As ContainableEvents = New ContainableEvents
    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property


    ''' <summary>
    ''' La Methode appelée quand le bouton OK est Clické
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        ' Returns True unconditionally; nothing is pending at OK time because each add, edit or
        ' delete is saved to the service when it is made.
        Return True
    End Function

    ''' <summary>
    ''' Message appelé quand le conteneur veut se Fermer.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    #End Region


    #Region "Traitements"

    Public Sub Ajouter()
        ' A fresh editing control for each add, loaded before the container shows it.
        Dim ctrl As CtrlVehiculeLivraison = New CtrlVehiculeLivraison
        ctrl.PerformLoad()

        Using c As FrmContainer = New FrmContainer(ctrl)

        ' Cancel or close leaves the store and the list untouched; only OK reads the control's
        ' values and inserts them.
        If c.ShowDialog() = DialogResult.OK Then
            ctrl.updateVehiculeLivraison()
            ' mettre a jour de l'element dans la base
            Dim tmpVehiculeLivraison As VehiculeLivraison = ctrl.CurrentVehiculeLivraison
            ' The new id is the one the insert gave the row. CShort throws if that id exceeds
            ' 32767.
            tmpVehiculeLivraison.id = CShort(svc.InsertVehiculeLivraison(tmpVehiculeLivraison))
            ' Appending to the binding list shows the new row without reloading from the service.
            m_VehiculeLivraisons.Add(tmpVehiculeLivraison)
        End If
        End Using
    End Sub

    Public Sub Modifier(ByVal tmpVehiculeLivraison As VehiculeLivraison)
        Dim ctrl As CtrlVehiculeLivraison = New CtrlVehiculeLivraison
        ' The editor starts from the selected grid item itself; ShowVehiculeLivraison then fills
        ' its fields before the dialog opens.
        ctrl.CurrentVehiculeLivraison = tmpVehiculeLivraison
        ctrl.PerformLoad()

        ctrl.ShowVehiculeLivraison()

        Using c As FrmContainer = New FrmContainer(ctrl)

        If c.ShowDialog() = DialogResult.OK Then
            ctrl.updateVehiculeLivraison()
            tmpVehiculeLivraison = ctrl.CurrentVehiculeLivraison
            ' mettre a jour de l'element dans la base
            Try
                svc.UpdateVehiculeLivraison(tmpVehiculeLivraison)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowVehiculeLivraisons()
                ' Rethrown so the calling handler reports the failure after the grid has been
                ' reloaded.
                Throw
            End Try
            ' Repaint so the values now held by the bound item appear in the grid.
            DataGridView1.Refresh()
        End If
        End Using
    End Sub

    Public Sub Supprimer(ByVal tmpVehiculeLivraison As VehiculeLivraison)
        Dim msg As String
        msg = String.Format("Confirmez-vous la suppression du Vehicule Livraison sélectionné ({0})?", tmpVehiculeLivraison.Libelle)
        ' Button2 makes No the default, so pressing Enter does not delete.
        If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' The store is changed first: if the delete throws, the row stays in the list and the
            ' caller shows the error.
            svc.DeleteVehiculeLivraison(tmpVehiculeLivraison)
            m_VehiculeLivraisons.Remove(tmpVehiculeLivraison)
        End If
    End Sub


    #End Region

    #Region "Creation DataGridView Control"

    ' Les colonnes (a creer une fois !
    Dim colIdVehiculeLivraison As DataGridViewTextBoxColumn
    Dim colLibelle As DataGridViewTextBoxColumn
    Dim colImmat As DataGridViewTextBoxColumn
    Dim colIEnFonction As DataGridViewCheckBoxColumn

    ''' <summary>
    ''' Créer et spécifier le format d'une colonne standard
    ''' </summary>
    ''' <param name="name">Nom de la colonne</param>
    ''' <param name="headerText">Entete de la Colonne</param>
    ''' <param name="boundProperty">Le nom de la propertie </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
        ' Binds the column to the named VehiculeLivraison property through DataPropertyName, sizes
        ' it to its content and centres its cells.
        Dim col As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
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

    ''' <summary>
    ''' With AutoGenerateColumns off, these four are the grid's only columns; each call adds four
    ''' more, so it runs once, from the constructor.
    ''' </summary>
    Public Sub CreateColumns()
        colIdVehiculeLivraison = Me.CreateColumn("VehiculeLivraison", "Id", "id")
        colLibelle = Me.CreateColumn("colLibelle", "Libellé", "Libelle")
        colImmat = Me.CreateColumn("colImmat", "Immatriculation", "Immatriculation")
        colIEnFonction = Me.CreateCheckBoxColumn("colIEnFonction", "En Fonction", "EnFonction")
        ' Libellé takes the remaining width instead of sizing to its cells.
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colIdVehiculeLivraison, colLibelle, colImmat, colIEnFonction})

    End Sub

    #End Region


    Public Sub ShowVehiculeLivraisons()
        ' Each call fetches a fresh list from the service and rebinds the grid to it.
        m_VehiculeLivraisons = New SortableBindingList(Of VehiculeLivraison)(svc.GetVehiculeLivraisonList())
        DataGridView1.DataSource = m_VehiculeLivraisons
    End Sub

    Private Function GetSelectedVehiculeLivraison() As VehiculeLivraison
        Dim row1 As DataGridViewRow
        ' Exactly one selected row is required; for example, two selected rows give Nothing even
        ' if both are bound.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            row1 = Me.DataGridView1.SelectedRows(0)
            ' A row without a bound item also gives Nothing.
            If row1.DataBoundItem IsNot Nothing Then
                Return DirectCast(row1.DataBoundItem, VehiculeLivraison)
            End If
        End If
        Return Nothing
    End Function

    Private Sub DataGridView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim vehicule As VehiculeLivraison = GetSelectedVehiculeLivraison()

            If vehicule IsNot Nothing Then
                Modifier(vehicule)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' Shows the full exception text, including the stack trace, unlike the buttons, which
            ' show only the message.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Edit and delete are enabled under the same exactly-one-row rule that
    ''' GetSelectedVehiculeLivraison applies.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' si selectin ok, valide bouton ajout
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

End Class
