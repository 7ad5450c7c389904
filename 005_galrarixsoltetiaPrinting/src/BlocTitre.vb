' Title block data: text, an optional font size and an integer.
Imports galrarix.soltetia.CoreStd

Public Class BlocTitre
    Inherits Bloc

    Public Property Titre As String
    Public Property TaillePolice As Short?
    Public Property NumContratFacture As Integer

End Class
