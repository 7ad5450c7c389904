' Provides a panel for editing a set of eight colours, each with a colour value, a label and a
' statistics checkbox, shown inside a host that talks to it through IContainable. ShowJeuCouleur
' copies the assigned JeuCouleur into the controls, and UpdateJeuCouleur copies the controls back
' into it, creating one if none was assigned. Each colour travels as the decimal text of a
' Color.ToArgb integer, kept in a txtShadowCoulN textbox, while the matching btnCoulN shows it as
' its BackColor. AppliqueRestrictionPro and the m_AutorisePro flag decide whether the chosen
' colours are kept or replaced by the default colour when saving.
Imports System.ComponentModel


Public Class CtrParamlJeuCouleurs
    Implements IContainable

    ''' <summary>
    ''' Decimal ARGB text of SystemColors.GradientActiveCaption, read once when the control is
    ''' built. UpdateJeuCouleur stores it for any colour whose shadow textbox is empty.
    ''' </summary>
    Private m_CouleurDefaut As String
    ''' <summary>
    ''' The colour set being edited. It stays Nothing until a caller assigns it or UpdateJeuCouleur
    ''' creates one, and it is changed in place, so the caller's reference sees every update.
    ''' </summary>
    Private m_CurrentJeuCouleur As CoreStd.JeuCouleur
    ''' <summary>
    ''' When False, UpdateJeuCouleur discards every picked colour. It starts False, so a caller must
    ''' enable it before user colours can be saved.
    ''' </summary>
    Private m_AutorisePro As Boolean
    ''' <summary>
    ''' Created once in the constructor, so every read of CustomEvents returns this same instance.
    ''' </summary>
    Private myEvents As ContainableEvents

    ''' <summary>
    ''' The fields are set before InitializeComponent, so they already hold values when the designer
    ''' code runs.
    ''' </summary>
    Public Sub New()
        ' GradientActiveCaption depends on the system colour scheme, so the stored default
        ' reflects the scheme active at construction time.
        m_CouleurDefaut = System.Drawing.SystemColors.GradientActiveCaption.ToArgb.ToString
        m_AutorisePro = False
        myEvents = New ContainableEvents

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Only stores the reference and does not refresh the controls; call ShowJeuCouleur afterwards
    ''' to display it.
    ''' </summary>
    Property CurrentJeuCouleur As CoreStd.JeuCouleur
        Set(value As CoreStd.JeuCouleur)
            m_CurrentJeuCouleur = value
        End Set
        Get
            Return m_CurrentJeuCouleur
        End Get
    End Property

    ''' <summary>
    ''' Unlike AppliqueRestrictionPro, this setter changes only the flag and leaves the label,
    ''' textboxes and buttons as they are.
    ''' </summary>
    Property AutorisePro As Boolean
        Get
            Return m_AutorisePro
        End Get
        Set(value As Boolean)
            m_AutorisePro = value

        End Set
    End Property

    ''' <summary>
    ''' The result follows checkValues, which returns True in every case, so OK is never refused
    ''' here.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If (checkValues()) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        PerformClosing = True
    End Function


    ''' <summary>
    ''' Every read builds a new ContainableProperties, so changes a caller makes to the returned
    ''' object are not kept for the next read.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Properties = New ContainableProperties

            With Properties
                .Title = "Gestion jeu de couleur ..."
                .BackColor = Drawing.Color.Transparent
                .NoAcceptBouton = True
                .AffichageBoutonFermer = False
                .AcceptButtonText = "Valider"
            End With
            Return Properties
        End Get

    End Property

    ''' <summary>
    ''' Returns the instance built in the constructor, so handlers attached through it stay attached
    ''' for the control's lifetime.
    ''' </summary>
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            CustomEvents = myEvents
        End Get
    End Property


    Public Sub PerformLoad()

    End Sub

    ''' <summary>
    ''' Stores the flag and updates the screen in the same call. When pro is off, it shows the
    ''' notice, disables the eight label textboxes and paints the eight buttons with
    ''' GradientActiveCaption. When pro is on, it only hides the notice and does not re-enable
    ''' anything or restore button colours.
    ''' </summary>
    Public Sub AppliqueRestrictionPro(_AutorisePro As Boolean)
        m_AutorisePro = _AutorisePro
        If (m_AutorisePro = False) Then
            lblProUniquement.Visible = True

            'Couleur 1
            txtLibelleCoul1.Enabled = False
            ' Only the button colour is reset; txtShadowCoul1 keeps its text, but UpdateJeuCouleur
            ' clears it anyway while pro is off. Calling ShowJeuCouleur after this method repaints
            ' the buttons with the stored colours.
            btnCoul1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
            'Couleur 2
            txtLibelleCoul2.Enabled = False
            btnCoul2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
            'Couleur 3
            txtLibelleCoul3.Enabled = False
            btnCoul3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
            'Couleur 4
            txtLibelleCoul4.Enabled = False
            btnCoul4.BackColor = System.Drawing.SystemColors.GradientActiveCaption
            'Couleur 5
            txtLibelleCoul5.Enabled = False
            btnCoul5.BackColor = System.Drawing.SystemColors.GradientActiveCaption
            'Couleur 6
            txtLibelleCoul6.Enabled = False
            btnCoul6.BackColor = System.Drawing.SystemColors.GradientActiveCaption
            'Couleur 7
            txtLibelleCoul7.Enabled = False
            btnCoul7.BackColor = System.Drawing.SystemColors.GradientActiveCaption
            'Couleur 8
            txtLibelleCoul8.Enabled = False
            btnCoul8.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Else
            lblProUniquement.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Applies no rule at present and returns True for any content of the controls.
    ''' </summary>
    Public Function checkValues() As Boolean
        Return True
    End Function

    '/<remarks>passage de JeuCouleurs à the UI </remarks>'
    Public Sub ShowJeuCouleur()
        ' Fails at once when no colour set is assigned, before any control is touched, so the
        ' panel is never left half filled.
        If m_CurrentJeuCouleur Is Nothing Then Throw New System.NullReferenceException("Aucune jeu de couleurs assigné au control")
        'Couleurs
        'Couleur 1
        If (Not m_CurrentJeuCouleur.Couleur1 = "") Then
            ' In Visual Basic, a Nothing string compares equal to "", so both an empty colour and
            ' a missing colour take the white branch.
            txtShadowCoul1.Text = m_CurrentJeuCouleur.Couleur1
        Else
            ' White gives ToArgb = -1, so a missing colour is shown as the text "-1" and a white
            ' button.
            txtShadowCoul1.Text = Drawing.Color.White.ToArgb.ToString
        End If
        If (Not txtShadowCoul1.Text = "") Then
            ' The text is converted to Integer for FromArgb, so it must be a decimal integer such
            ' as the "-1" above. Any text that cannot be converted raises an exception here.
            btnCoul1.BackColor = System.Drawing.Color.FromArgb(txtShadowCoul1.Text)
        End If
        ' A Nothing label is shown as an empty textbox, so the Text property never receives
        ' Nothing.
        If (Not m_CurrentJeuCouleur.LibelleCouleur1 Is Nothing) Then
            txtLibelleCoul1.Text = m_CurrentJeuCouleur.LibelleCouleur1
        Else
            txtLibelleCoul1.Text = ""
        End If
        ' Copies the flag directly, with no default, for each of the eight colours.
        ChkStatCoul1.Checked = m_CurrentJeuCouleur.PrendreCoul1DansStatistic

        'Couleur 2
        If (Not m_CurrentJeuCouleur.Couleur2 = "") Then
            txtShadowCoul2.Text = m_CurrentJeuCouleur.Couleur2
        Else
            txtShadowCoul2.Text = Drawing.Color.White.ToArgb.ToString
        End If
        If (Not txtShadowCoul2.Text = "") Then
            btnCoul2.BackColor = System.Drawing.Color.FromArgb(txtShadowCoul2.Text)
        End If
        If (Not m_CurrentJeuCouleur.LibelleCouleur2 Is Nothing) Then
            txtLibelleCoul2.Text = m_CurrentJeuCouleur.LibelleCouleur2
        Else
            txtLibelleCoul2.Text = ""
        End If
        ChkStatCoul2.Checked = m_CurrentJeuCouleur.PrendreCoul2DansStatistic

        'Couleur 3
        If (Not m_CurrentJeuCouleur.Couleur3 = "") Then
            txtShadowCoul3.Text = m_CurrentJeuCouleur.Couleur3
        Else
            txtShadowCoul3.Text = Drawing.Color.White.ToArgb.ToString
        End If
        If (Not txtShadowCoul3.Text = "") Then
            btnCoul3.BackColor = System.Drawing.Color.FromArgb(txtShadowCoul3.Text)
        End If
        If (Not m_CurrentJeuCouleur.LibelleCouleur3 Is Nothing) Then
            txtLibelleCoul3.Text = m_CurrentJeuCouleur.LibelleCouleur3
        Else
            txtLibelleCoul3.Text = ""
        End If
        ChkStatCoul3.Checked = m_CurrentJeuCouleur.PrendreCoul3DansStatistic

        'Couleur 4
        If (Not m_CurrentJeuCouleur.Couleur4 = "") Then
            txtShadowCoul4.Text = m_CurrentJeuCouleur.Couleur4
        Else
            txtShadowCoul4.Text = Drawing.Color.White.ToArgb.ToString
        End If
        If (Not txtShadowCoul4.Text = "") Then
            btnCoul4.BackColor = System.Drawing.Color.FromArgb(txtShadowCoul4.Text)
        End If
        If (Not m_CurrentJeuCouleur.LibelleCouleur4 Is Nothing) Then
            txtLibelleCoul4.Text = m_CurrentJeuCouleur.LibelleCouleur4
        Else
            txtLibelleCoul4.Text = ""
        End If
        ChkStatCoul4.Checked = m_CurrentJeuCouleur.PrendreCoul4DansStatistic

        'Couleur 5
        If (Not m_CurrentJeuCouleur.Couleur5 = "") Then
            txtShadowCoul5.Text = m_CurrentJeuCouleur.Couleur5
        Else
            txtShadowCoul5.Text = Drawing.Color.White.ToArgb.ToString
        End If
        If (Not txtShadowCoul5.Text = "") Then
            btnCoul5.BackColor = System.Drawing.Color.FromArgb(txtShadowCoul5.Text)
        End If
        If (Not m_CurrentJeuCouleur.LibelleCouleur5 Is Nothing) Then
            txtLibelleCoul5.Text = m_CurrentJeuCouleur.LibelleCouleur5
        Else
            txtLibelleCoul5.Text = ""
        End If
        ChkStatCoul5.Checked = m_CurrentJeuCouleur.PrendreCoul5DansStatistic

        'Couleur 6
        If (Not m_CurrentJeuCouleur.Couleur6 = "") Then
            txtShadowCoul6.Text = m_CurrentJeuCouleur.Couleur6
        Else
            txtShadowCoul6.Text = Drawing.Color.White.ToArgb.ToString
        End If
        If (Not txtShadowCoul6.Text = "") Then
            btnCoul6.BackColor = System.Drawing.Color.FromArgb(txtShadowCoul6.Text)
        End If
        If (Not m_CurrentJeuCouleur.LibelleCouleur6 Is Nothing) Then
            txtLibelleCoul6.Text = m_CurrentJeuCouleur.LibelleCouleur6
        Else
            txtLibelleCoul6.Text = ""
        End If
        ChkStatCoul6.Checked = m_CurrentJeuCouleur.PrendreCoul6DansStatistic

        'Couleur 7
        If (Not m_CurrentJeuCouleur.Couleur7 = "") Then
            txtShadowCoul7.Text = m_CurrentJeuCouleur.Couleur7
        Else
            txtShadowCoul7.Text = Drawing.Color.White.ToArgb.ToString
        End If
        If (Not txtShadowCoul7.Text = "") Then
            btnCoul7.BackColor = System.Drawing.Color.FromArgb(txtShadowCoul7.Text)
        End If
        If (Not m_CurrentJeuCouleur.LibelleCouleur7 Is Nothing) Then
            txtLibelleCoul7.Text = m_CurrentJeuCouleur.LibelleCouleur7
        Else
            txtLibelleCoul7.Text = ""
        End If
        ChkStatCoul7.Checked = m_CurrentJeuCouleur.PrendreCoul7DansStatistic

        'Couleur 8
        If (Not m_CurrentJeuCouleur.Couleur8 = "") Then
            txtShadowCoul8.Text = m_CurrentJeuCouleur.Couleur8
        Else
            txtShadowCoul8.Text = Drawing.Color.White.ToArgb.ToString
        End If
        If (Not txtShadowCoul8.Text = "") Then
            btnCoul8.BackColor = System.Drawing.Color.FromArgb(txtShadowCoul8.Text)
        End If
        If (Not m_CurrentJeuCouleur.LibelleCouleur8 Is Nothing) Then
            txtLibelleCoul8.Text = m_CurrentJeuCouleur.LibelleCouleur8
        Else
            txtLibelleCoul8.Text = ""
        End If
        ChkStatCoul8.Checked = m_CurrentJeuCouleur.PrendreCoul8DansStatistic
    End Sub


    '/<remarks>passage de the UI à JeuCouleurs</remarks>'
    Public Sub UpdateJeuCouleur()

        ' Works even when no set was assigned beforehand: a new JeuCouleur is created and then
        ' filled, and CurrentJeuCouleur returns it afterwards.
        If m_CurrentJeuCouleur Is Nothing Then
            'Aucun jeu de couleur défini par defaut, on en affecte un nouveau'
            m_CurrentJeuCouleur = New CoreStd.JeuCouleur
        End If

        ' Overwrites the Id on every save, so an Id the assigned set already held is replaced.
        m_CurrentJeuCouleur.Id = JeuCouleurEnum.jeuCouleurNumero1

        ' Without pro rights, the shadow texts are cleared before the copy. Each colour then falls
        ' to the empty branch below and is saved as m_CouleurDefaut, whatever the user picked or
        ' what ShowJeuCouleur loaded. This clears the on-screen state too, so a later save keeps
        ' the default even if pro is enabled in between.
        If (m_AutorisePro = False) Then
            txtShadowCoul1.Text = ""
            txtShadowCoul2.Text = ""
            txtShadowCoul3.Text = ""
            txtShadowCoul4.Text = ""
            txtShadowCoul5.Text = ""
            txtShadowCoul6.Text = ""
            txtShadowCoul7.Text = ""
            txtShadowCoul8.Text = ""

        End If

        'Couleurs
        'Couleur 1
        If (Not txtShadowCoul1.Text = "") Then
            ' The shadow text is copied as it is, with no check that it is a number; the colour
            ' picker and ShowJeuCouleur only write ToArgb text.
            m_CurrentJeuCouleur.Couleur1 = txtShadowCoul1.Text
        Else
            ' Example: with pro off, all eight colours become this same default string.
            m_CurrentJeuCouleur.Couleur1 = m_CouleurDefaut
        End If
        ' Labels and statistics flags are copied whether or not pro is allowed. A disabled label
        ' textbox still passes on the text that ShowJeuCouleur placed in it.
        If (Not txtLibelleCoul1.Text = "") Then
            m_CurrentJeuCouleur.LibelleCouleur1 = txtLibelleCoul1.Text
        Else
            ' An empty label is saved as "" and never as Nothing, matching what ShowJeuCouleur
            ' expects on the way back.
            m_CurrentJeuCouleur.LibelleCouleur1 = ""
        End If
        m_CurrentJeuCouleur.PrendreCoul1DansStatistic = ChkStatCoul1.Checked

        'Couleur 2
        If (Not txtShadowCoul2.Text = "") Then
            m_CurrentJeuCouleur.Couleur2 = txtShadowCoul2.Text
        Else
            m_CurrentJeuCouleur.Couleur2 = m_CouleurDefaut
        End If
        If (Not txtLibelleCoul2.Text = "") Then
            m_CurrentJeuCouleur.LibelleCouleur2 = txtLibelleCoul2.Text
        Else
            m_CurrentJeuCouleur.LibelleCouleur2 = ""
        End If
        m_CurrentJeuCouleur.PrendreCoul2DansStatistic = ChkStatCoul2.Checked

        'Couleur 3
        If (Not txtShadowCoul3.Text = "") Then
            m_CurrentJeuCouleur.Couleur3 = txtShadowCoul3.Text
        Else
            m_CurrentJeuCouleur.Couleur3 = m_CouleurDefaut
        End If
        If (Not txtLibelleCoul3.Text = "") Then
            m_CurrentJeuCouleur.LibelleCouleur3 = txtLibelleCoul3.Text
        Else
            m_CurrentJeuCouleur.LibelleCouleur3 = ""
        End If
        m_CurrentJeuCouleur.PrendreCoul3DansStatistic = ChkStatCoul3.Checked

        'Couleur 4
        If (Not txtShadowCoul4.Text = "") Then
            m_CurrentJeuCouleur.Couleur4 = txtShadowCoul4.Text
        Else
            m_CurrentJeuCouleur.Couleur4 = m_CouleurDefaut
        End If
        If (Not txtLibelleCoul4.Text = "") Then
            m_CurrentJeuCouleur.LibelleCouleur4 = txtLibelleCoul4.Text
        Else
            m_CurrentJeuCouleur.LibelleCouleur4 = ""
        End If
        m_CurrentJeuCouleur.PrendreCoul4DansStatistic = ChkStatCoul4.Checked

        'Couleur 5
        If (Not txtShadowCoul5.Text = "") Then
            m_CurrentJeuCouleur.Couleur5 = txtShadowCoul5.Text
        Else
            m_CurrentJeuCouleur.Couleur5 = m_CouleurDefaut
        End If
        If (Not txtLibelleCoul5.Text = "") Then
            m_CurrentJeuCouleur.LibelleCouleur5 = txtLibelleCoul5.Text
        Else
            m_CurrentJeuCouleur.LibelleCouleur5 = ""
        End If
        m_CurrentJeuCouleur.PrendreCoul5DansStatistic = ChkStatCoul5.Checked

        'Couleur 6
        If (Not txtShadowCoul6.Text = "") Then
            m_CurrentJeuCouleur.Couleur6 = txtShadowCoul6.Text
        Else
            m_CurrentJeuCouleur.Couleur6 = m_CouleurDefaut
        End If
        If (Not txtLibelleCoul6.Text = "") Then
            m_CurrentJeuCouleur.LibelleCouleur6 = txtLibelleCoul6.Text
        Else
            m_CurrentJeuCouleur.LibelleCouleur6 = ""
        End If
        m_CurrentJeuCouleur.PrendreCoul6DansStatistic = ChkStatCoul6.Checked

        'Couleur 7
        If (Not txtShadowCoul7.Text = "") Then
            m_CurrentJeuCouleur.Couleur7 = txtShadowCoul7.Text
        Else
            m_CurrentJeuCouleur.Couleur7 = m_CouleurDefaut
        End If
        If (Not txtLibelleCoul7.Text = "") Then
            m_CurrentJeuCouleur.LibelleCouleur7 = txtLibelleCoul7.Text
        Else
            m_CurrentJeuCouleur.LibelleCouleur7 = ""
        End If
        m_CurrentJeuCouleur.PrendreCoul7DansStatistic = ChkStatCoul7.Checked

        'Couleur 8
        If (Not txtShadowCoul8.Text = "") Then
            m_CurrentJeuCouleur.Couleur8 = txtShadowCoul8.Text
        Else
            m_CurrentJeuCouleur.Couleur8 = m_CouleurDefaut
        End If
        If (Not txtLibelleCoul8.Text = "") Then
            m_CurrentJeuCouleur.LibelleCouleur8 = txtLibelleCoul8.Text
        Else
            m_CurrentJeuCouleur.LibelleCouleur8 = ""
        End If
        m_CurrentJeuCouleur.PrendreCoul8DansStatistic = ChkStatCoul8.Checked

    End Sub

    ''' <summary>
    ''' The button is not disabled by AppliqueRestrictionPro, so a colour can still be picked
    ''' without pro, but UpdateJeuCouleur drops it on save.
    ''' </summary>
    Private Sub btnCoul1_Click(sender As Object, e As EventArgs) Handles btnCoul1.Click
        ' One dialog is shared by all eight buttons, so it opens on the last colour picked for any
        ' of them.
        If ColorDialog1 Is Nothing Then ColorDialog1 = New ColorDialog
        ' Only this first button resets the custom colours. Buttons 2 to 8 open the dialog with
        ' whatever custom colours it already holds.
        ColorDialog1.CustomColors = Nothing
        ' Cancelling leaves both the shadow text and the button colour unchanged.
        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            ' The shadow text and the button colour are updated together, keeping what is shown in
            ' step with what UpdateJeuCouleur will save.
            txtShadowCoul1.Text = ColorDialog1.Color.ToArgb.ToString
            btnCoul1.BackColor = ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Same as the first button, but for colour 2 and without resetting the custom colours; buttons
    ''' 3 to 8 below follow the same pattern with their own shadow textbox.
    ''' </summary>
    Private Sub btnCoul2_Click(sender As Object, e As EventArgs) Handles btnCoul2.Click
        If ColorDialog1 Is Nothing Then ColorDialog1 = New ColorDialog
        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            txtShadowCoul2.Text = ColorDialog1.Color.ToArgb.ToString
            btnCoul2.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub btnCoul3_Click(sender As Object, e As EventArgs) Handles btnCoul3.Click
        If ColorDialog1 Is Nothing Then ColorDialog1 = New ColorDialog
        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            txtShadowCoul3.Text = ColorDialog1.Color.ToArgb.ToString
            btnCoul3.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub btnCoul4_Click(sender As Object, e As EventArgs) Handles btnCoul4.Click
        If ColorDialog1 Is Nothing Then ColorDialog1 = New ColorDialog
        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            txtShadowCoul4.Text = ColorDialog1.Color.ToArgb.ToString
            btnCoul4.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub btnCoul5_Click(sender As Object, e As EventArgs) Handles btnCoul5.Click
        If ColorDialog1 Is Nothing Then ColorDialog1 = New ColorDialog
        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            txtShadowCoul5.Text = ColorDialog1.Color.ToArgb.ToString
            btnCoul5.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub btnCoul6_Click(sender As Object, e As EventArgs) Handles btnCoul6.Click
        If ColorDialog1 Is Nothing Then ColorDialog1 = New ColorDialog
        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            txtShadowCoul6.Text = ColorDialog1.Color.ToArgb.ToString
            btnCoul6.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub btnCoul7_Click(sender As Object, e As EventArgs) Handles btnCoul7.Click
        If ColorDialog1 Is Nothing Then ColorDialog1 = New ColorDialog
        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            txtShadowCoul7.Text = ColorDialog1.Color.ToArgb.ToString
            btnCoul7.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub btnCoul8_Click(sender As Object, e As EventArgs) Handles btnCoul8.Click
        If ColorDialog1 Is Nothing Then ColorDialog1 = New ColorDialog
        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            txtShadowCoul8.Text = ColorDialog1.Color.ToArgb.ToString
            btnCoul8.BackColor = ColorDialog1.Color
        End If
    End Sub

End Class
