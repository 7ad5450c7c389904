' Declares the container contract: read-only properties and events, plus Boolean-returning
' handlers for the OK and closing requests.
Namespace Global.galrarix.soltetia.UiLibForm
Public Interface IContainable
    ReadOnly Property Properties As ContainableProperties
    ReadOnly Property CustomEvents As ContainableEvents
Function PerformOK() As Boolean
Function PerformClosing() As Boolean
End Interface
End Namespace
