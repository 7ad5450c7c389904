Namespace Global.galrarix.soltetia.UiLibForm
''' <summary>
''' Events a hosted control gives to its container (FrmContainer, FrmContainerWpf). VB twin of
''' UiLib's ContainableEvents (007 ClassBase.cs).
''' </summary>
Public Class ContainableEvents
    Public Delegate Sub AutoriseFermetureEventHandler(ByVal Etat As Boolean)

    Public Event AutoriseFermeture As AutoriseFermetureEventHandler

    ''' <summary>
    ''' Does nothing when no handler is attached. The container enables both buttons on True and
    ''' disables both on False.
    ''' </summary>
    Public Sub PerformAutoriseFermeture(ByVal Etat As Boolean)
        RaiseEvent AutoriseFermeture(Etat)
    End Sub
End Class
End Namespace
