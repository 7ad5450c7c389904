' A user control that shows a colour set of eight colour/label pairs inside a host that drives it
' through IContainable. The host assigns a JeuCouleur through CurrentJeuCouleur and then calls
' ShowJeuCouleur, which fills each colour's text box, preview box and label. Colours travel as
' text holding a signed ARGB integer. OK is accepted whenever checkValues returns True, and
' closing is never refused.
Imports System.ComponentModel
Imports System.Drawing
Imports galrarix.soltetia.CoreStd


Public Class CtrJeuCouleurs
    Implements IContainable

    ''' <summary>
    ''' The default colour is stored in the same text form as the set's colours, the decimal ARGB
    ''' integer, so it can go through CInt and Color.FromArgb like them; for example opaque black
    ''' gives "-16777216".
    ''' </summary>
    Private m_CouleurDefaut As String = SystemColors.GradientActiveCaption.ToArgb().ToString
    ''' <summary>
    ''' Must be assigned before ShowJeuCouleur is called, otherwise that method throws.
    ''' </summary>
    Private m_CurrentJeuCouleur As JeuCouleur


    Public Property CurrentJeuCouleur() As JeuCouleur
        Get
            Return m_CurrentJeuCouleur
        End Get
        Set(ByVal value As JeuCouleur)
            ' Assigning a set does not refresh the controls; ShowJeuCouleur has to be called
            ' afterwards.
            m_CurrentJeuCouleur = value
        End Set
    End Property
    ''' <summary>
    ''' The result follows checkValues alone, and that method returns True, so OK is always
    ''' accepted.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If checkValues() = True Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Returning True lets the host close at any time.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on every read, so changes a caller makes to the returned
            ' settings are not kept.
            Dim p As New ContainableProperties
            p.Title = "Gestion jeu de couleur ..."
            p.BackColor = Color.Transparent
            p.NoAcceptBouton = True
            p.AffichageBoutonFermer = False
            p.AcceptButtonText = "Valider"
            Return p
        End Get
    End Property
    ''' <summary>
    ''' One instance is created per control and handed out by CustomEvents, so handlers the host
    ''' attaches stay on the same object.
    ''' </summary>
    Private myEvents As New ContainableEvents

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Sub PerformLoad()
    End Sub
    Public Function checkValues() As Boolean

        Return True
    End Function
    ''' <summary>
    ''' Each of the eight pairs is handled the same way: colour text into the text box, that text
    ''' parsed into the preview box's back colour, label text into the label.
    ''' </summary>
    Public Sub ShowJeuCouleur()

        If m_CurrentJeuCouleur Is Nothing Then
            Throw New NullReferenceException("Aucune jeu de couleurs assigné au control")
        End If
        'Couleur 1 ------------------------------------------------------------------------
        If m_CurrentJeuCouleur.Couleur1 <> "" Then
            txtShadowCoul1.Text = m_CurrentJeuCouleur.Couleur1
        Else
            txtShadowCoul1.Text = m_CouleurDefaut
        End If
        ' CInt parses the text as an integer; text that is not numeric throws, and a value such as
        ' "-16777216" gives an opaque black preview.
        If txtShadowCoul1.Text <> "" Then PictureBox1.BackColor = Color.FromArgb(CInt(txtShadowCoul1.Text))
        ' Only Nothing clears the label; an empty string is copied as it is, which gives the same
        ' result.
        If m_CurrentJeuCouleur.LibelleCouleur1 IsNot Nothing Then
            lblCoul1.Text = m_CurrentJeuCouleur.LibelleCouleur1
        Else
            lblCoul1.Text = ""
        End If
        'Couleur 2 ------------------------------------------------------------------------
        If m_CurrentJeuCouleur.Couleur2 <> "" Then
            txtShadowCoul2.Text = m_CurrentJeuCouleur.Couleur2
        Else
            txtShadowCoul2.Text = m_CouleurDefaut
        End If
        If txtShadowCoul2.Text <> "" Then PictureBox2.BackColor = Color.FromArgb(CInt(txtShadowCoul2.Text))
        If m_CurrentJeuCouleur.LibelleCouleur2 IsNot Nothing Then
            lblCoul2.Text = m_CurrentJeuCouleur.LibelleCouleur2
        Else
            lblCoul2.Text = ""
        End If
        'Couleur 3 ------------------------------------------------------------------------
        If m_CurrentJeuCouleur.Couleur3 <> "" Then
            txtShadowCoul3.Text = m_CurrentJeuCouleur.Couleur3
        Else
            txtShadowCoul3.Text = m_CouleurDefaut
        End If
        If txtShadowCoul3.Text <> "" Then PictureBox3.BackColor = Color.FromArgb(CInt(txtShadowCoul3.Text))
        If m_CurrentJeuCouleur.LibelleCouleur3 IsNot Nothing Then
            lblCoul3.Text = m_CurrentJeuCouleur.LibelleCouleur3
        Else
            lblCoul3.Text = ""
        End If
        'Couleur 4 ------------------------------------------------------------------------
        If m_CurrentJeuCouleur.Couleur4 <> "" Then
            txtShadowCoul4.Text = m_CurrentJeuCouleur.Couleur4
        Else
            txtShadowCoul4.Text = m_CouleurDefaut
        End If
        If txtShadowCoul4.Text <> "" Then PictureBox4.BackColor = Color.FromArgb(CInt(txtShadowCoul4.Text))
        If m_CurrentJeuCouleur.LibelleCouleur4 IsNot Nothing Then
            lblCoul4.Text = m_CurrentJeuCouleur.LibelleCouleur4
        Else
            lblCoul4.Text = ""
        End If
        'Couleur 5 ------------------------------------------------------------------------
        If m_CurrentJeuCouleur.Couleur5 <> "" Then
            txtShadowCoul5.Text = m_CurrentJeuCouleur.Couleur5
        Else
            txtShadowCoul5.Text = m_CouleurDefaut
        End If
        If txtShadowCoul5.Text <> "" Then PictureBox5.BackColor = Color.FromArgb(CInt(txtShadowCoul5.Text))
        If m_CurrentJeuCouleur.LibelleCouleur5 IsNot Nothing Then
            lblCoul5.Text = m_CurrentJeuCouleur.LibelleCouleur5
        Else
            lblCoul5.Text = ""
        End If
        'Couleur 6 ------------------------------------------------------------------------
        If m_CurrentJeuCouleur.Couleur6 <> "" Then
            txtShadowCoul6.Text = m_CurrentJeuCouleur.Couleur6
        Else
            txtShadowCoul6.Text = m_CouleurDefaut
        End If
        If txtShadowCoul6.Text <> "" Then PictureBox6.BackColor = Color.FromArgb(CInt(txtShadowCoul6.Text))
        If m_CurrentJeuCouleur.LibelleCouleur6 IsNot Nothing Then
            lblCoul6.Text = m_CurrentJeuCouleur.LibelleCouleur6
        Else
            lblCoul6.Text = ""
        End If
        'Couleur 7 ------------------------------------------------------------------------
        If m_CurrentJeuCouleur.Couleur7 <> "" Then
            txtShadowCoul7.Text = m_CurrentJeuCouleur.Couleur7
        Else
            txtShadowCoul7.Text = m_CouleurDefaut
        End If
        If txtShadowCoul7.Text <> "" Then PictureBox7.BackColor = Color.FromArgb(CInt(txtShadowCoul7.Text))
        If m_CurrentJeuCouleur.LibelleCouleur7 IsNot Nothing Then
            lblCoul7.Text = m_CurrentJeuCouleur.LibelleCouleur7
        Else
            lblCoul7.Text = ""
        End If
        'Couleur 8 ------------------------------------------------------------------------
        If m_CurrentJeuCouleur.Couleur8 <> "" Then
            txtShadowCoul8.Text = m_CurrentJeuCouleur.Couleur8
        Else
            txtShadowCoul8.Text = m_CouleurDefaut
        End If
        ' The text box was just filled with either the set's colour or the non-empty default, so
        ' this check only skips parsing when the default itself is empty.
        If txtShadowCoul8.Text <> "" Then PictureBox8.BackColor = Color.FromArgb(CInt(txtShadowCoul8.Text))
        If m_CurrentJeuCouleur.LibelleCouleur8 IsNot Nothing Then
            lblCoul8.Text = m_CurrentJeuCouleur.LibelleCouleur8
        Else
            ' After the last pair every control shows the current set, and nothing is written back
            ' into m_CurrentJeuCouleur.
            lblCoul8.Text = ""
        End If
    End Sub

End Class
