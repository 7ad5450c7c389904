' Wraps the inner WPF property editor as a containable dialog page. The setters for the current
' property, the application context and the duplicate flag each pass their value on to the inner
' control, and the show and update calls are handed to it. performLoad needs AppContext to be set
' first, because it reads the current user register from it to ask the installer service for
' professional authorisation. Validation only turns null text fields into empty strings, so the
' page always accepts OK.
Imports mdlc = galrarix.soltetia.CoreStd
Imports mdls = galrarix.soltetia.ServiceStd

Public Class CtrlBienImmoBase

    Implements IContainable

    ''' <summary>
    ''' Created once in the constructor and used only by performLoad to read the professional
    ''' authorisation.
    ''' </summary>
    Private svcInstaller As mdls.IServiceInstaller

    Private m_VPro As Boolean

    Private m_CurrentBienImmo As mdlc.BienImmobilier
    Private m_AppContext As mdlc.ParametrageGeneral

    Private myEvents As New ContainableEvents

    Public Property VPro() As Boolean
        Get
            Return m_VPro
        End Get
        Set(ByVal value As Boolean)
            m_VPro = value
            Return
        End Set
    End Property

    Public Property CurrentBienImmo() As mdlc.BienImmobilier
        Get
            ' Returns the inner control's value, while CheckValues works on the field last
            ' assigned by this setter.
            Return CtrlBienImmobilierWPF1.CurrentBienImmo
        End Get
        Set(ByVal value As mdlc.BienImmobilier)
            Me.m_CurrentBienImmo = value
            Me.CtrlBienImmobilierWPF1.CurrentBienImmo = value
            Return
        End Set
    End Property


    Public Property AppContext() As mdlc.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As mdlc.ParametrageGeneral)
            m_AppContext = value
            Me.CtrlBienImmobilierWPF1.AppContext = value
            Return
        End Set
    End Property

    Public Property EstCreationDupliquer As Boolean
        Get
            Return m_EstCreationDupliquer
        End Get
        Set(value As Boolean)
            m_EstCreationDupliquer = value
            Me.CtrlBienImmobilierWPF1.EstCreationDupliquer = value
        End Set
    End Property

    Private m_EstCreationDupliquer As Boolean = False

    Public Sub New()
        InitializeComponent()
        Me.svcInstaller = mdls.ServiceFactory.CreateServiceInstaller
    End Sub


#Region "Inherits"

    Public Sub performLoad()
        Me.CtrlBienImmobilierWPF1.performLoad()
        ' Throws a NullReferenceException if AppContext has not been set, since
        ' CurrentUserRegister is read from m_AppContext.
        Me.CtrlBienImmobilierWPF1.AppliqueRestrictionPro(Me.svcInstaller.GetAutaurisationPro(Me.m_AppContext.CurrentUserRegister))
    End Sub

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        ' CheckValues never returns False, so this always returns True.
        If (Me.CheckValues()) Then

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

            ' A new properties object is built on every read, so changing the returned instance
            ' does not affect later reads.
            Dim props As New ContainableProperties
            props.Title = "Gestion Biens Immobiliers..."
            props.BackColor = Color.Transparent
            props.NoAcceptBouton = True
            props.AffichageBoutonFermer = False
            props.IsSizable = True

            Return props

        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property

#End Region

#Region "Controls"

    Public Function CheckValues() As Boolean

        Dim bln As Boolean = True

        ' With no current property set, nothing is normalised and the result stays True.
        If Me.m_CurrentBienImmo IsNot Nothing Then
            If Me.m_CurrentBienImmo.Reference Is Nothing Then
                Me.m_CurrentBienImmo.Reference = String.Empty
            End If

            If Me.m_CurrentBienImmo.Immatriculation Is Nothing Then
                Me.m_CurrentBienImmo.Immatriculation = String.Empty
            End If

        End If

        Return bln

    End Function

    Public Sub ShowBienImmo()
        Me.CtrlBienImmobilierWPF1.ShowBienImmo()
    End Sub

    Public Sub UpdateBienImmo()
        Me.CtrlBienImmobilierWPF1.UpdateBienImmo()
    End Sub

#End Region

End Class
