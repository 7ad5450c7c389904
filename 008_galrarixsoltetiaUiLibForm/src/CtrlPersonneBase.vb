' A WinForms user control that hosts the WPF control CtrlPersonneWPF1 and passes nearly all of its
' person work to it. It implements IContainable so a host container can read the title and button
' settings and can ask whether OK or closing may go ahead. AppContext must be set before
' performLoad is called, because performLoad reads m_AppContext.CurrentUserRegister right after
' the WPF control loads. It uses that value to ask the installer service for the pro
' authorisation, then applies the result to the WPF control.
Imports System.Windows.Forms.Integration
Imports galrarix.soltetia.CoreStd


Public Class CtrlPersonneBase
    Implements IContainable


    ''' <summary>
    ''' Created once in the constructor; performLoad uses it to look up the pro authorisation.
    ''' </summary>
    Private svcInstaller As ServiceStd.IServiceInstaller

    Private m_VPro As Boolean
    Public Property VPro() As Boolean
        Get
            Return m_VPro
        End Get
        Set(ByVal value As Boolean)
            m_VPro = value
        End Set
    End Property

    Private m_CurrentPersonne As CoreStd.Personne
    Public Property CurrentPersonne() As CoreStd.Personne
        Get
            Return CtrlPersonneWPF1.CurrentPersonne
        End Get
        Set(ByVal value As CoreStd.Personne)
            CtrlPersonneWPF1.CurrentPersonne = value
        End Set
    End Property

    Private m_AppContext As ParametrageGeneral
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
            ' The same ParametrageGeneral instance is kept here and passed to the WPF control, so
            ' both work from one context.
            CtrlPersonneWPF1.AppContext = value
        End Set
    End Property

    Sub New()
        ' Cet appel est nécessaire pour le concepteur.
        InitializeComponent()
        svcInstaller = ServiceStd.ServiceFactory.CreateServiceInstaller

    End Sub


    Public Sub performLoad()

        ' The WPF control loads first, and the restriction is applied to it afterwards; if
        ' AppContext was never set, the next line fails on m_AppContext.
        CtrlPersonneWPF1.performLoad()

        'On va vérifier les droits client pour voir s'il peut accéder à cette fonctionnalité
        Me.CtrlPersonneWPF1.AppliqueRestrictionPro(Me.svcInstaller.GetAutaurisationPro(Me.m_AppContext.CurrentUserRegister))

    End Sub

    ''' <summary>
    ''' The result comes from CheckValues, which returns True, so PerformOK returns True in every
    ''' case.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If Me.CheckValues Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function
    ''' <summary>
    ''' A single instance is held for the control's lifetime, so every reader of CustomEvents gets
    ''' the same object.
    ''' </summary>
    Dim myEvents As New ContainableEvents
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new ContainableProperties is built on every read, so changes a caller makes to a
            ' returned object are not kept for the next read.
            Dim props As New ContainableProperties
            props.Title = "Caractéristiques Personnes / Main d'oeuvre..."
            props.BackColor = System.Drawing.Color.Transparent
            props.NoAcceptBouton = True
            props.AffichageBoutonFermer = False
            props.IsSizable = True
            Return props
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function CheckValues() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Only tells the WPF control to show the current person; the bien immo name of this method is
    ''' not reflected in what it does.
    ''' </summary>
    Public Sub ShowBienImmo()
        CtrlPersonneWPF1.ShowPersonne()
    End Sub

    Public Sub UpdateBienImmo()
        ' Passes the update straight to the WPF control's UpdatePersonne.
        Me.CtrlPersonneWPF1.UpdatePersonne()
    End Sub
End Class
