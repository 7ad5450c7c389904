' Lets a user pick an image file, preview it, enter a short description and set two flags, then
' checks those inputs and copies them into an ImageStored record. The host drives it through
' IContainable: PerformOK runs checkValues. The control works in one of two modes, chosen by
' estUpdate, which must be set before PerformLoad is called. When estUpdate is true,
' ShowImageStored fills the fields from an existing record and updateImageStored writes back only
' the description, the flags and the ad link. When estUpdate is false, updateImageStored builds or
' overwrites every field, including the local file path. The Id properties are kept between calls
' and copied into the record.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Public Class CtrlImageStored
    Inherits UserControl
    Implements IContainable


    ''' <summary>
    ''' Read by PerformLoad, CheckPathImage and updateImageStored, so it must be set before any of
    ''' them runs.
    ''' </summary>
    Public estUpdate As Boolean = False
    Private svcImageStored As IServiceImageStored
    ''' <summary>
    ''' Holds the last bitmap loaded from disk so it can be disposed when a new file replaces it.
    ''' </summary>
    Private imageChargee As Bitmap

    Public Property CurrentImageStored As ImageStored
    Public Property AppContext As ParametrageGeneral
    ''' <summary>
    ''' The Id properties default to 0 and are written into a new record as they are;
    ''' ShowImageStored overwrites them only with positive values.
    ''' </summary>
    Public Property IdItem As Integer = 0
    Public Property IdAnnonce As Integer = 0
    Public Property IdActualite As Integer = 0
    Public Property IdUserRegister As Integer

    Sub New()

        ' cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

        svcImageStored = ServiceFactory.CreateServiceImageStored()

    End Sub

    ''' <summary>
    ''' Returns false when any check fails, and the error markers stay shown on the failing fields.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If checkValues() Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new instance is built on every read, so changes made to a returned object are not
            ' kept.
            Dim monProp As New ContainableProperties()
            With monProp
                .Title = "Gestion image... "
                .BackColor = Color.Transparent
                .NoAcceptBouton = True
            End With
            Return monProp
        End Get
    End Property

    Private myEvents As New ContainableEvents()

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function checkValues() As Boolean
        Dim good As Boolean = True

        ' The non-short-circuit And runs both checks even after the first fails, so both fields
        ' can show their errors in one pass.
        good = (good And CheckPathImage())
        good = (good And CheckDescriptionImage())

        Return good

    End Function

    Private Function CheckPathImage() As Boolean
        Dim good As Boolean = True
        If txtCheminPhoto.Text = "" Then
            good = False
            Me.ErrorProvider1.SetError(txtCheminPhoto, "Le chemin de l'image est manquant")
        Else

            ' In update mode the path box is disabled and holds the record's ThumbnailUrl rather
            ' than a local file, so the file-existence test is skipped.
            If (Not estUpdate) Then
                If (Not IO.File.Exists(txtCheminPhoto.Text)) Then
                    good = False
                    Me.ErrorProvider1.SetError(txtCheminPhoto, "Image introuvable")
                End If
            End If

        End If

        Return good

    End Function

    Private Function CheckDescriptionImage() As Boolean
        Dim good As Boolean = True
        If txtDescriptifImage.Text <> "" Then
            Me.ErrorProvider1.SetError(txtDescriptifImage, String.Empty)
        Else
            good = False
            Me.ErrorProvider1.SetError(txtDescriptifImage, "Merci de renseigner une description courte et precise de l'image")
        End If

        Return good

    End Function

    Private Sub txtCheminPhoto_TextChanged(sender As Object, e As EventArgs) Handles txtCheminPhoto.TextChanged
        Me.ErrorProvider1.SetError(txtCheminPhoto, String.Empty)

        ' While a path is only partly typed it does not exist, and the preview keeps its current
        ' image.
        If IO.File.Exists(txtCheminPhoto.Text) Then
            Try
                Dim nouvelleImage As New Bitmap(txtCheminPhoto.Text)
                ' The new bitmap is placed in the picture box before the previous one is disposed,
                ' so the box never points to a disposed image.
                PictureBox1.Image = nouvelleImage
                If imageChargee IsNot Nothing Then imageChargee.Dispose()
                imageChargee = nouvelleImage
            Catch ex As ArgumentException
                ' The file is not a readable image: the preview stays as it is.
            End Try
        End If
    End Sub
    Private Sub txtDescriptifImage_TextChanged(sender As Object, e As EventArgs) Handles txtDescriptifImage.TextChanged
        Me.ErrorProvider1.SetError(txtDescriptifImage, String.Empty)
    End Sub

    Public Sub PerformLoad()
        If estUpdate Then
            Me.lblCheminImage.Enabled = False
            Me.txtCheminPhoto.Enabled = False
            Me.btnPhotoSearch.Enabled = False
        End If
    End Sub

    Public Sub ShowImageStored()
        ' A record with IdImage of 0 or less is rejected the same way as a missing record.
        If CurrentImageStored Is Nothing OrElse CurrentImageStored.IdImage <= 0 Then
            Throw New NullReferenceException("Aucun ImageStored assigné au control")
        End If

        txtIdImageStored.Text = CurrentImageStored.IdImage
        chkEstMiniature.Checked = CurrentImageStored.EstPourMiniature
        chkPublieInAnnonce.Checked = CurrentImageStored.EstPourPetiteAnnonce

        PictureBox1.Image = CurrentImageStored.VisuelImage

        If CurrentImageStored.ImageAlt <> "" Then
            ' Stored text has the form description + " -+- " + a fixed suffix, so the first piece
            ' is the description. For example, "Salon -+- suffix" gives "Salon". Text without the
            ' separator is kept whole.
            Dim monArrayAlt() As String = CurrentImageStored.ImageAlt.Split(New String() {" -+- "}, StringSplitOptions.None)
            txtDescriptifImage.Text = monArrayAlt(0)
        Else
            txtDescriptifImage.Text = ""
        End If


        If CurrentImageStored.IdActualite > 0 Then IdActualite = CurrentImageStored.IdActualite
        If CurrentImageStored.IdItem > 0 Then IdItem = CurrentImageStored.IdItem
        If CurrentImageStored.IdPetiteAnnonce > 0 Then IdAnnonce = CurrentImageStored.IdPetiteAnnonce

        ' Setting the text fires TextChanged, which replaces the preview only if this value names
        ' an existing local file.
        txtCheminPhoto.Text = CurrentImageStored.ThumbnailUrl
        txtCheminPhoto.Enabled = False

    End Sub

    Public Sub updateImageStored()

        ' The update branch changes only the title, alt text, flags and ad link, and leaves the
        ' ids, path and other fields as loaded.
        If estUpdate = True Then

            If CurrentImageStored Is Nothing Then Return

            With CurrentImageStored
                .ImageTitle = txtDescriptifImage.Text & " -+- locaplanning - planning location gratuit - petite annonce"
                .ImageAlt = txtDescriptifImage.Text & " -+- locaplanning - planning location gratuit - petite annonce"
                .EstPourMiniature = chkEstMiniature.Checked
                .EstPourPetiteAnnonce = chkPublieInAnnonce.Checked
                If chkPublieInAnnonce.Checked Then
                    .IdPetiteAnnonce = IdAnnonce
                Else
                    .IdPetiteAnnonce = 0
                End If
            End With

            Return
        End If

        If CurrentImageStored Is Nothing Then
            CurrentImageStored = New ImageStored
            CurrentImageStored.IdImage = 0
        End If

        ' CType throws if the id box holds non-numeric text.
        If txtIdImageStored.Text <> "" Then
            CurrentImageStored.IdImage = CType(txtIdImageStored.Text, Integer)
        End If

        ' Unticking the ad flag clears the ad link, whatever value IdAnnonce holds.
        If chkPublieInAnnonce.Checked Then
            CurrentImageStored.IdPetiteAnnonce = IdAnnonce
        Else
            CurrentImageStored.IdPetiteAnnonce = 0
        End If

        CurrentImageStored.IdActualite = IdActualite
        CurrentImageStored.IdItem = IdItem
        CurrentImageStored.IdUserRegister = IdUserRegister
        CurrentImageStored.ImageUrl = ""
        CurrentImageStored.ImageTitle = txtDescriptifImage.Text & " -+- locaplanning - planning location gratuit - petite annonce"
        CurrentImageStored.ImageAlt = txtDescriptifImage.Text & " -+- locaplanning - planning location gratuit - petite annonce"
        CurrentImageStored.ImageDataParam = ""
        CurrentImageStored.ImageClass = ""
        CurrentImageStored.EstPourMiniature = chkEstMiniature.Checked
        CurrentImageStored.EstPourPetiteAnnonce = chkPublieInAnnonce.Checked

        CurrentImageStored.LocalPath = txtCheminPhoto.Text
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnPhotoSearch.Click

        ' The dialog opens on the desktop each time, and Cancel leaves the path unchanged. With
        ' OK, the assignment fires TextChanged, which loads the preview.
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Dim resultDialog = OpenFileDialog1.ShowDialog()
        If resultDialog = DialogResult.OK Then
            txtCheminPhoto.Text = OpenFileDialog1.FileName
        End If
    End Sub
End Class
