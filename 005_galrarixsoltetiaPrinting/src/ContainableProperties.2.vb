Imports galrarix.soltetia.CoreStd

Namespace Global.galrarix.soltetia.UiLibForm
''' <summary>
''' Classe de propriétés "BackColor", Titre...
''' </summary>
Public Class ContainableProperties
    ''' <summary>
    ''' Title starts empty rather than Nothing, and BackColor starts at the system control colour,
    ''' because FrmContainer applies both unconditionally. The button texts stay Nothing, which
    ''' FrmContainer treats as empty, so it keeps its own labels.
    ''' </summary>
    Public Sub New()
        Title = String.Empty
        BackColor = SystemColors.Control
    End Sub
    ''' <summary>
    ''' Titre du FrmContainer
    ''' </summary>
    Public Property Title As String

    ''' <summary>
    ''' BackColor du FrmContrainer
    ''' </summary>
    Public Property BackColor As Color


    ''' <summary>
    ''' Indique que le FormContainer ajoute un bouton de fermeture, ne requiert pas de bouton OK
    ''' </summary>
    Public Property AffichageBoutonFermer As Boolean

    ''' <summary>
    ''' Indique que le FrmContainer ne gère aucun bouton reagissant à "return"
    ''' </summary>
    Public Property NoAcceptBouton As Boolean

    ''' <summary>
    ''' Indique si le FormContainer est redimensionnable
    ''' </summary>
    Public Property IsSizable As Boolean

    ''' <summary>
    ''' Indique si la forme s'affiche dans la bar des taches. Utilisable comme forme principale dans un module
    ''' donc non lancé depuis l'application principale.
    ''' Facultatif.
    ''' </summary>
    Public Property ShowInTaskBar As Boolean?

    ''' <summary>
    ''' Texte du bouton standard "cancel" remplacé pour le texte spécifié
    ''' </summary>
    Public Property CancelButtonText As String

    ''' <summary>
    ''' Texte du bouton standard "Accept" remplacé pour le texte spécifié
    ''' </summary>
    Public Property AcceptButtonText As String

End Class
End Namespace
