Imports galrarix.soltetia.CoreStd

Namespace Global.galrarix.soltetia.UiLibForm
''' <summary>
''' Classe intégrant un contrôle utilisateur. Ce contrôle utilisateur doit être uniquement 
''' composé de dcontrole standard car les contrôles et menus fournis par cette forme ne pourront pas
''' être mergés. Le contrôle stiné à être mergé doit donc implémenter l'interface IContainable.
''' </summary>
Public Class FrmContainer
    Event FrmContainerClosed As EventHandler

    Private m_InnerControl As Control

    Private m_DroitMinimumPourOkBouton As UtilisateurDroitEnum?

    Private m_AppContext As ParametrageGeneral

#Region "Message de la forme"
    ''' <summary>
    '''  Gère le message de la forme vers le contrôle
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' OK closes the form only when the hosted control implements IContainable and PerformOK
        ' returns True. With any other control, OK does nothing.
        ' Rights are checked only when a minimum is set (four-argument constructor).
        If m_DroitMinimumPourOkBouton.HasValue AndAlso Not New ServiceStd.UtilisateurDroitHelper().IsAutoriser(m_DroitMinimumPourOkBouton.Value, m_AppContext) Then
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(m_DroitMinimumPourOkBouton.Value))
            Exit Sub
        End If
        If TypeOf m_InnerControl Is IContainable Then
            Dim obj = DirectCast(m_InnerControl, IContainable)
            If obj.PerformOK Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    '''  Gère le message de la forme vers le contrôle
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' PerformClosing is called only when the hosted control implements IContainable.
        If TypeOf m_InnerControl Is IContainable Then
            Dim obj = DirectCast(m_InnerControl, IContainable)
            If obj.PerformClosing Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        End If
    End Sub
#End Region

    Public Sub New()


        ' Cet appel est requis par le concepteur.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first, because the InnerControl setter changes the buttons it
    ''' creates. The minimum size is the control size plus 6 by 70, so a 200 by 100 control gives
    ''' 206 by 170.
    ''' </summary>
    Public Sub New(ByVal _ctrl As Control)
        MyBase.New()
        InitializeComponent()
        'Le style a utiliser si je veux que mon controle fils qui est mergé 
        'veillent sur le back color de la forme container
        Me.SetStyle(System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)
        'Permet d'ajouter un control limitant le redimensionnement
        Me.MinimumSize = _ctrl.Size + New Size(6, 70)
        ' Mono doesn't grow the anchored panel with the form: the panel takes the control's size,
        ' so a docked control keeps its own size, not the designer's panel's.
        Me.Panel1.Size = _ctrl.Size
        'Ajout de mon contrôle 
        Me.InnerControl = _ctrl
        ' Only this constructor places the control in Panel1. Assigning InnerControl later does
        ' not add it.
        Me.Panel1.Controls.Add(Me.InnerControl)

    End Sub

    ''' <summary>
    ''' Like the one-argument constructor; OK then needs the given right, and in read-only mode
    ''' OK is hidden and Cancel reads "Fermer".
    ''' </summary>
    Public Sub New(ByVal _ctrl As Control, ByVal _DroitMinimumPourOkBouton As UtilisateurDroitEnum, ByVal _AppContext As ParametrageGeneral, ByVal _ModeLectureSeule As Boolean)
        Me.New(_ctrl)
        m_DroitMinimumPourOkBouton = _DroitMinimumPourOkBouton
        m_AppContext = _AppContext
        If _ModeLectureSeule Then
            Me.OK_Button.Visible = False
            Me.Cancel_Button.Text = "Fermer"
        End If
    End Sub

    Public Property InnerControl() As Control
        Get
            Return m_InnerControl
        End Get
        Set(ByVal value As Control)
            m_InnerControl = value

            ' A control that does not implement IContainable keeps the designer title, colour and
            ' buttons.
            If TypeOf m_InnerControl Is IContainable Then
                Dim obj = DirectCast(m_InnerControl, IContainable)
                Me.BackColor = obj.Properties.BackColor
                Me.Text = obj.Properties.Title
                ' Cancel then closes only through PerformClosing: the DialogResult that the form's
                ' CancelButton gives the button would close a modal form despite the control's refusal.
                Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.None

                If obj.Properties.AffichageBoutonFermer Then
                    Me.OK_Button.Visible = False
                    Me.Cancel_Button.Text = "Fermer"
                End If

                If obj.Properties.NoAcceptBouton Then
                    Me.AcceptButton = Nothing
                End If

                If obj.Properties.ShowInTaskBar.HasValue Then
                    Me.ShowInTaskbar = obj.Properties.ShowInTaskBar.Value
                End If

                If Not String.IsNullOrEmpty(obj.Properties.AcceptButtonText) Then
                    Me.OK_Button.Text = obj.Properties.AcceptButtonText
                End If

                ' This runs after the AffichageBoutonFermer step, so a CancelButtonText replaces
                ' "Fermer".
                If Not String.IsNullOrEmpty(obj.Properties.CancelButtonText) Then
                    Me.Cancel_Button.Text = obj.Properties.CancelButtonText
                End If

                'Ajout du gestionnaire d'evenement pour authorisation de fermeture pour cause de "formulaire non enregistré
                AddHandler obj.CustomEvents.AutoriseFermeture, AddressOf child_AutoriseFermeture
            End If
        End Set
    End Property

    ''' <summary>
    ''' False disables both buttons and removes the control box, so the user cannot close the form
    ''' until the child passes True again.
    ''' </summary>
    Private Sub child_AutoriseFermeture(ByVal etat As Boolean)
        Me.OK_Button.Enabled = etat
        Me.Cancel_Button.Enabled = etat
        Me.ControlBox = etat
    End Sub

    Private Sub FrmContainer_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.Control AndAlso e.KeyCode = Keys.V Then

        End If
    End Sub
End Class
End Namespace
