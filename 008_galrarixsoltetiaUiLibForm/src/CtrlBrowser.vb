' Hosts WebBrowser1 inside a container that talks to it through IContainable. The host reads
' Properties to build its title and buttons from TitreForm and AfficheBoutonFermer. It also calls
' PerformOK and PerformClosing, and here both always return True.
Option Strict On
Option Explicit On
Option Infer Off

Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd


Public Class CtrlBrowser
    Implements IContainable

    Private m_TitreForm As String = ""
    Private m_AfficheBoutonFermer As Boolean = False
    Public Property TitreForm() As String
        Get
            Return m_TitreForm
        End Get
        Set(ByVal value As String)
            m_TitreForm = value
        End Set
    End Property
    Public Property AfficheBoutonFermer() As Boolean
        Get
            Return m_AfficheBoutonFermer
        End Get
        Set(ByVal value As Boolean)
            m_AfficheBoutonFermer = value
        End Set
    End Property

    Public Sub New()


        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        WebBrowser1.ScriptErrorsSuppressed = False

    End Sub

    ' Implémentation de IContainable
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        ' checkValues always returns True, so OK is never refused.
        If checkValues() Then
            Return (True)
        End If
        Return (False)
    End Function
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on each read, so any change to TitreForm or
            ' AfficheBoutonFermer made before the host reads Properties is picked up.
            Dim Props As New ContainableProperties
            If TitreForm <> "" Then
                Props.Title = TitreForm
            Else
                ' An empty TitreForm falls back to this default title.
                Props.Title = "Navigation Web..."
            End If

            If AfficheBoutonFermer Then
                Props.AffichageBoutonFermer = True
                Props.CancelButtonText = "Terminer"
            Else
                Props.AffichageBoutonFermer = False
            End If

            Props.BackColor = System.Drawing.Color.Transparent
            Props.NoAcceptBouton = True
            Return Props
        End Get
    End Property
    ''' <summary>
    ''' Every read of CustomEvents returns this same ContainableEvents instance for the life of the
    ''' control.
    ''' </summary>
    Private myEvents As New ContainableEvents
    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
    Public Function checkValues() As Boolean
        Return (True)
    End Function

    Public Sub ShowIEVersion()
        ' Version reports the installed Internet Explorer version that the WebBrowser control runs
        ' on.
        MessageBox.Show(Me.WebBrowser1.Version.ToString)
    End Sub
End Class
