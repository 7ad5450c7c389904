' Wraps one CtrlContainerPrincipal1 child control and forwards settings and refresh requests to it
' or to controls nested inside it. Setters store the value in a field and pass it on only once the
' child exists. The calendar start and the colour set are read straight from the child. The public
' Sub methods, called from the MDI parent, redraw the planning, reload the message grid or colour
' sets and update the tab information.
Imports System.Windows
Imports System.Windows.Markup

Public Class FrmContainerPrincipal2

    Private m_IdEvtBarreSelected As Integer
    Public Property ModeAffichagePlanning As Int16
        Get
            Return m_ModeAffichagePlanning
        End Get
        Set(value As Int16)
            ' The field is updated even when the child is missing, so the value is kept and pushed
            ' to the child once it exists.
            m_ModeAffichagePlanning = value
            ' The child is Nothing until InitializeComponent runs.
            If Me.CtrlContainerPrincipal1 IsNot Nothing Then
                Me.CtrlContainerPrincipal1.ModeAffichagePlanning = m_ModeAffichagePlanning
            End If
        End Set
    End Property
    Public Property AppContext As CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As CoreStd.ParametrageGeneral)
            m_AppContext = value
            ' The value must not be Nothing, since its default mode is read at once; any mode set
            ' earlier is replaced, and only the context itself reaches the child here.
            m_ModeAffichagePlanning = m_AppContext.ModeAffichagePlanningParDefaut
            If Me.CtrlContainerPrincipal1 IsNot Nothing Then
                Me.CtrlContainerPrincipal1.AppContext = m_AppContext
            End If
        End Set
    End Property
    Public Property MSCAlendarSelectionStart As Date
        Get

            Return Me.CtrlContainerPrincipal1.MSCAlendarSelectionStart
        End Get
        Set(value As Date)
            If Me.CtrlContainerPrincipal1 IsNot Nothing Then
                Me.CtrlContainerPrincipal1.MSCAlendarSelectionStart = value
            End If
        End Set
    End Property
    Private m_AppContext As CoreStd.ParametrageGeneral
    Public m_ModeAffichagePlanning As Int16 = CoreStd.ModeAffichagePlanningEnum.MensuelMulti 'Initialisation au mode sauvegarde car contrôlé par le MDI
    Private m_MSCAlendarSelectionStart As Date
    Public Property CurrentJeuCouleur As CoreStd.JeuCouleur
        Get
            ' Reads through nested controls: the child, its tabs control, the planning display
            ' settings, then the colour-set control.
            Return CtrlContainerPrincipal1.ctrlonglets1.CtrlParamAffichagePlanning1.CtrJeuCouleurs1.CurrentJeuCouleur
        End Get
        Set(ByVal value As CoreStd.JeuCouleur)
            If Me.CtrlContainerPrincipal1 IsNot Nothing Then
                CtrlContainerPrincipal1.ctrlonglets1.CtrlParamAffichagePlanning1.CtrJeuCouleurs1.CurrentJeuCouleur = value
            End If
            ' The field is written whether or not the child exists.
            m_CurrentJeuCouleur = value
        End Set
    End Property
    Public Sub PerformLoad()
        ' Loading is left entirely to the child, so this must run after a constructor has built
        ' it.
        CtrlContainerPrincipal1.PerformLoad()

    End Sub

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' The mode is set after InitializeComponent, so the child control receives it here.
    ''' </summary>
    Public Sub New(ByVal _modeaffichagePlanning As Int16)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ModeAffichagePlanning = _modeaffichagePlanning
    End Sub
    Private m_CurrentJeuCouleur As CoreStd.JeuCouleur
    'Permet de déclendencher promatement la mise à jour de la grille des messages qui s'abonnent à cet event
    Public Sub DeclencheRaffraichissementMessageFromMDI()
        Me.CtrlContainerPrincipal1.ctrlonglets1.CtrlGridMessages1.ShowMessages()
        Me.CtrlContainerPrincipal1.ctrlonglets1.TabControl1.SelectedIndex = 3
    End Sub
    Public Sub DeclencheRafraichissementPlanningDepuisMDI()
        ' The planning image is redrawn before the tab information is refreshed.
        Me.CtrlContainerPrincipal1.CtrlImgPlanning.DessinePlanning()
        Me.CtrlContainerPrincipal1.ctrlonglets1.RefreshInfosInCtrlOngletSansFireEvent()

    End Sub
    Public Sub ShowJeuCouleur()
        Me.CtrlContainerPrincipal1.ctrlonglets1.CtrlParamAffichagePlanning1.CtrJeuCouleurs1.ShowJeuCouleur()
    End Sub
    Public Sub RefreshInfosInCtrlOngletSansFireEvent()
        ' Runs the same tab refresh as the planning refresh above, but without redrawing the
        ' planning image.
        Me.CtrlContainerPrincipal1.ctrlonglets1.RefreshInfosInCtrlOngletSansFireEvent()
    End Sub

End Class
