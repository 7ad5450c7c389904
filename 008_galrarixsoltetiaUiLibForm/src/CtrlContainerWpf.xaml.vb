''' <summary>
''' Provides the values a hosting container reads through IContainable: the title, a Thistle back
''' colour and NoAcceptBouton set to True, rebuilt on each read of Properties. Closing and OK are
''' always accepted, since PerformClosing returns True and PerformOK passes on checkValues, which
''' also returns True.
''' </summary>
Public Class CtrlContainerWpf : Implements IContainable

    Private myEvents As New ContainableEvents

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing

        Return True

    End Function

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        Return checkValues()

    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim prm As New ContainableProperties

            prm.Title = "control test wpf - frmcontainer "
            prm.BackColor = Color.Thistle
            prm.NoAcceptBouton = True

            Return prm
        End Get
    End Property

    Public Function checkValues() As Boolean

        Return True

    End Function

End Class
