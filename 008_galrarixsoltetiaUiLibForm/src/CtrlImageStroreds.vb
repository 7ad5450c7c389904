''' <summary>
''' The pictures of an item or ad: a grid with add, edit and delete, each saved at once on the web
''' database through CtrlImageStored. The caller reads CurrentImageStoredLists back after closing.
''' </summary>
Public Class CtrlImageStroreds
    Implements IContainable

    ''' <summary>
    ''' Reads the list and inserts and updates pictures; deleting goes through m_helperImg instead.
    ''' </summary>
    Private m_svcImageStored As IServiceImageStored
    ''' <summary>
    ''' Reserves picture ids, deletes pictures and fetches a picture from its url.
    ''' </summary>
    Private m_helperImg As New ImageStoredHelper
    ''' <summary>
    ''' The grid's data source, built only by ShowImageStoreds, so that method must run before any
    ''' button is used.
    ''' </summary>
    Private m_ImageStoreds As BindingList(Of ImageStored)

    ''' <summary>
    ''' A list set before ShowImageStoreds is shown as it is, and CurrentFiltre is then not read.
    ''' </summary>
    Public Property CurrentImageStoredLists As ImageStoredList
    ''' <summary>
    ''' Loads the list when no CurrentImageStoredLists is given.
    ''' </summary>
    Public Property CurrentFiltre As ImageStoredFiltre
    ''' <summary>
    ''' These three ids are copied into each CtrlImageStored opened for adding or editing; 0 when
    ''' the caller sets none.
    ''' </summary>
    Public Property IdItem As Integer = 0
    Public Property IdAnnonce As Integer = 0
    Public Property IdUserRegister As Integer = 0

    Dim colIdImage As DataGridViewTextBoxColumn
    Dim colDescription As DataGridViewTextBoxColumn
    Dim colMiniature As DataGridViewCheckBoxColumn
    Dim colAnnonce As DataGridViewCheckBoxColumn

    Public Sub New()
        InitializeComponent()
        m_svcImageStored = ServiceFactory.CreateServiceImageStored()
        ' Without this the grid would add a column for every ImageStored property; only the four
        ' below are shown, bound by DataPropertyName.
        DataGridView1.AutoGenerateColumns = False
        colIdImage = New DataGridViewTextBoxColumn With {.Name = "colIdImage", .HeaderText = "N°", .DataPropertyName = "IdImage", .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells}
        colDescription = New DataGridViewTextBoxColumn With {.Name = "colDescription", .HeaderText = "Description", .DataPropertyName = "ImageAlt", .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill}
        colMiniature = New DataGridViewCheckBoxColumn With {.Name = "colMiniature", .HeaderText = "Miniature", .DataPropertyName = "EstPourMiniature", .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells}
        colAnnonce = New DataGridViewCheckBoxColumn With {.Name = "colAnnonce", .HeaderText = "Annonce", .DataPropertyName = "EstPourPetiteAnnonce", .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells}
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colIdImage, colDescription, colMiniature, colAnnonce})
    End Sub

    Public Sub ShowImageStoreds()
        ' The filter is used only when no list was given, so a given list is never replaced by a
        ' database read.
        If CurrentImageStoredLists Is Nothing AndAlso CurrentFiltre IsNot Nothing Then
            CurrentImageStoredLists = m_svcImageStored.GetImageStoredList(CurrentFiltre)
        End If
        ' Covers both the case with neither list nor filter and a service that returns Nothing, so
        ' m_ImageStoreds is never built on Nothing.
        If CurrentImageStoredLists Is Nothing Then
            CurrentImageStoredLists = New ImageStoredList
        End If
        ' The BindingList wraps CurrentImageStoredLists itself, so adds and removes reach the caller's list.
        m_ImageStoreds = New BindingList(Of ImageStored)(CurrentImageStoredLists)
        DataGridView1.DataSource = m_ImageStoreds
    End Sub

    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        Try
            Dim ctrl As New CtrlImageStored
            ctrl.IdItem = IdItem
            ctrl.IdAnnonce = IdAnnonce
            ctrl.IdUserRegister = IdUserRegister
            ctrl.PerformLoad()
            ' Nothing is reserved or saved when the dialog is cancelled.
            If New FrmContainer(ctrl).ShowDialog() = DialogResult.OK Then
                ' Copies the dialog's values into ctrl.CurrentImageStored before it is read on the
                ' next line.
                ctrl.updateImageStored()
                Dim img As ImageStored = ctrl.CurrentImageStored
                ' The id is reserved before the insert, so the record is written with its id.
                img.IdImage = m_helperImg.ReserveAndGetIdForImageAndMiniature()
                ' The picture and its miniature are read from the file the user chose.
                img.ImageUrl = New Uri(img.LocalPath).AbsoluteUri
                img.ThumbnailUrl = img.ImageUrl
                ' Opening the file throws when the path can't be read; the Catch below then shows
                ' the message and nothing is inserted.
                img.VisuelImage = New Bitmap(img.LocalPath)
                m_svcImageStored.InsertImageStored(img)
                ' Added only after the insert returns, so a failed insert leaves the grid
                ' unchanged.
                m_ImageStoreds.Add(img)
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur :" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on the grid opens the same edit dialog.
    ''' </summary>
    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click, DataGridView1.DoubleClick
        Try
            Dim img As ImageStored = GetSelectedImageStored()
            If img Is Nothing Then Return
            Dim ctrl As New CtrlImageStored
            ctrl.estUpdate = True
            ' The dialog gets the bound object itself, so its edits change the grid's row in
            ' place, which is why Refresh is enough afterwards.
            ctrl.CurrentImageStored = img
            ctrl.IdItem = IdItem
            ctrl.IdAnnonce = IdAnnonce
            ctrl.IdUserRegister = IdUserRegister
            ' Loads the picture before the dialog fills itself from img.
            ChargeVisuel(img)
            ctrl.PerformLoad()
            ctrl.ShowImageStored()
            If New FrmContainer(ctrl).ShowDialog() = DialogResult.OK Then
                ctrl.updateImageStored()
                ' Saved only after updateImageStored has written the dialog's values into img.
                m_svcImageStored.UpdateImageStored(img)
                DataGridView1.Refresh()
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur :" & ex.Message)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim img As ImageStored = GetSelectedImageStored()
            If img Is Nothing Then Return
            ' Button2 makes No the default answer.
            If MessageBox.Show("Confirmez-vous la suppression de l'image sélectionnée ?", "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                m_helperImg.DeleteImageStored(img)
                ' Removed from the grid only after the helper's delete returns without throwing.
                m_ImageStoreds.Remove(img)
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur :" & ex.Message)
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        Dim img As ImageStored = GetSelectedImageStored()
        ' Edit and delete are enabled only while exactly one row is selected.
        btnModifier.Enabled = img IsNot Nothing
        btnSupprimer.Enabled = img IsNot Nothing
        If img IsNot Nothing Then
            ChargeVisuel(img)
            PictureBox1.Image = img.VisuelImage
        Else
            PictureBox1.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A picture read from the database has only its url until it is first shown.
    ''' </summary>
    Private Sub ChargeVisuel(ByVal _img As ImageStored)
        If _img.VisuelImage Is Nothing AndAlso Not String.IsNullOrEmpty(_img.ThumbnailUrl) Then
            ' Loaded once and kept on the object; TryCast leaves Nothing for a non-Bitmap result,
            ' so the download is tried again at the next selection.
            _img.VisuelImage = TryCast(m_helperImg.GetImageFromUrl(_img.ThumbnailUrl), Bitmap)
        End If
    End Sub

    Private Function GetSelectedImageStored() As ImageStored
        ' None or several selected rows give Nothing; a row with no bound item also gives Nothing
        ' through TryCast.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Return TryCast(DataGridView1.SelectedRows(0).DataBoundItem, ImageStored)
        End If
        Return Nothing
    End Function

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        ' Every change is saved as it is made, so closing has nothing left to check or write.
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim prop As New ContainableProperties()
            prop.Title = "Gestion des images..."
            prop.AffichageBoutonFermer = True
            Return prop
        End Get
    End Property

    Private myEvents As New ContainableEvents
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

End Class
