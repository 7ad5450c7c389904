' Holds the settings a hosted control hands to FrmContainer: title, back colour, button texts and
' flags for the close button, Enter key, resizing and taskbar.
Namespace Global.galrarix.soltetia.UiLibForm
Public Class ContainableProperties
    Public Property Title As String = String.Empty
    Public Property BackColor As Color = SystemColors.Control
    Public Property AffichageBoutonFermer As Boolean
    Public Property NoAcceptBouton As Boolean
    Public Property IsSizable As Boolean
    Public Property ShowInTaskBar As System.Nullable(Of Boolean)
    Public Property CancelButtonText As String
    Public Property AcceptButtonText As String
End Class
End Namespace
