''' <summary>
''' Hosts a plugin inside a container with fixed settings: it never blocks closing or OK, hides the
''' accept button and shows a close button. The second BackColor assignment replaces the first, so
''' the container receives LightSteelBlue.
''' </summary>
Public Class CtrlContainerPlugin
    Implements IContainable

    Dim myEvents As New ContainableEvents

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim myProps As New ContainableProperties
            myProps.BackColor = Color.Transparent
            myProps.NoAcceptBouton = True
            myProps.BackColor = Color.LightSteelBlue
            myProps.AffichageBoutonFermer = True
            Return myProps
        End Get
    End Property

End Class
