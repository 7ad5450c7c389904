Namespace Global.galrarix.soltetia.UiLibForm
''' <summary>
''' Zone d'abstraction de la notion de container
''' Pour l'instant, les user_control sont contenu dans une FrmContainer
''' A terme, c'et le formulaire lui-même qui implementera cette interface
''' </summary>
''' <remarks></remarks>
Public Interface IContainable


    ''' <summary>
    ''' Retourne la consolidation des proprietes du conteneur
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property Properties() As ContainableProperties

    ''' <summary>
    ''' Retourne la collection des evenements qu'accepte cetype de container
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property CustomEvents() As ContainableEvents


    ''' <summary>
    ''' Method appelée quand le bouton OK est Clické
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function PerformOK() As Boolean

    ''' <summary>
    ''' Message appelé quand le conteneur veut se Fermer.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function PerformClosing() As Boolean


End Interface
End Namespace
