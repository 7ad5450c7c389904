' Describes a progress control to a host container through IContainable: each read of Properties
' builds a new ContainableProperties from the two public settings, PerformClosing always agrees to
' close, and CustomEvents exposes one ContainableEvents instance held for the life of the control.
Namespace Global.galrarix.soltetia.UiLibForm
Public Class CtrlProgressBarSimple
    Implements IContainable

    Public Property TitreProgressBar As String = String.Empty

    Public Property AfficheUniquementBoutonFermer As Boolean

#Region "IContainable"

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Private myEvents As New ContainableEvents

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim _props As New ContainableProperties

            ' An unset or Nothing title falls back to the fixed loading text, since VB string
            ' comparison treats Nothing as equal to String.Empty.
            If Me.TitreProgressBar <> String.Empty Then
                _props.Title = Me.TitreProgressBar
            Else
                _props.Title = "Chargmenent du planning, Veuillez patienter... "
            End If

            _props.BackColor = Color.Transparent
            _props.NoAcceptBouton = True 'Suppression des boutons pour empecher l'utilisateur de modifier la page sous forme modal pendant le déroulement de la barre
            _props.AffichageBoutonFermer = Me.AfficheUniquementBoutonFermer
            Return _props
        End Get
    End Property

#End Region

End Class
End Namespace
