' Hosts the WPF control CtrlMaterielTPWpf1 inside a form container and passes its settings and
' commands through to it. The host sets AppContext, CurrentMaterielTP and EstCreationDupliquer,
' each copied to the child, and must set AppContext before calling performLoad. Through
' IContainable, PerformOK approves only when the child's validation passes.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.SoltetiaLogger
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.CoreStd.SimpleNomage
Imports System.Windows

Public Class CtrlMaterielTPBase : Implements IContainable

    Dim svcInstaller As IServiceInstaller
    Dim m_VPro As Boolean
    Dim m_CurrentMaterielTP As MaterielTP
    Dim m_AppContext As ParametrageGeneral
    Dim m_EstCreationDupliquer As Boolean = False
    ''' <summary>
    ''' Stored here only and not passed to the child, unlike the other properties.
    ''' </summary>
    Public Property VPro As Boolean
        Get
            Return m_VPro
        End Get
        Set(value As Boolean)
            m_VPro = value
        End Set
    End Property

    Public Property CurrentMaterielTP As MaterielTP
        Get
            ' Reads from the child rather than the field, so it returns whatever the child
            ' currently holds after the user's edits.
            Return CtrlMaterielTPWpf1.CurrentMaterielTP
        End Get
        Set(value As MaterielTP)
            Me.m_CurrentMaterielTP = value
            Me.CtrlMaterielTPWpf1.CurrentMaterielTP = value
        End Set
    End Property
    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
            Me.CtrlMaterielTPWpf1.AppContext = value
        End Set
    End Property
    Public Property EstCreationDupliquer As Boolean
        Get
            Return m_EstCreationDupliquer
        End Get
        Set(value As Boolean)
            m_EstCreationDupliquer = value
            Me.CtrlMaterielTPWpf1.EstCreationDupliquer = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' Created once here and used by performLoad to fetch the pro authorisation.
        svcInstaller = ServiceFactory.CreateServiceInstaller
    End Sub

    ''' <summary>
    ''' Loads the child first, then applies restrictions for the current user; throws if AppContext
    ''' was never set.
    ''' </summary>
    Public Sub performLoad()
        CtrlMaterielTPWpf1.performLoad()
        CtrlMaterielTPWpf1.AppliqueRestrictionPro(svcInstaller.GetAutaurisationPro(m_AppContext.CurrentUserRegister))
    End Sub

    ''' <summary>
    ''' Only validates; approval returns True and any failed check returns False.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If CheckValues() Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        ' Closing is never blocked.
        Return True
    End Function 'PerformClosing

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on each read; the container shows no close button and lets the
            ' user resize.
            Dim res As New ContainableProperties
            res.Title = "Caractéristiques Matériel / Véhicule ..."
            res.BackColor = Drawing.Color.Transparent
            res.NoAcceptBouton = True
            res.AffichageBoutonFermer = False

            res.IsSizable = True
            Return res
        End Get
    End Property

    ''' <summary>
    ''' One instance per control, so handlers attached through CustomEvents stay attached.
    ''' </summary>
    Dim myEvents As New ContainableEvents
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function CheckValues() As Boolean

        Dim myret As Boolean = True

        ' The non-short-circuit And runs every check even after one fails, so further checks can
        ' be added the same way.
        myret = myret And Me.CtrlMaterielTPWpf1.CheckValue()

        Return myret


    End Function

    Public Sub ShowMaterielTP()
        Me.CtrlMaterielTPWpf1.ShowMaterielTP()
    End Sub

    Public Sub UpdateMaterielTP()
        Me.CtrlMaterielTPWpf1.UpdateMaterielTP()
    End Sub

End Class
