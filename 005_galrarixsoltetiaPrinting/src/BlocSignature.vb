' Adds a single text property, Texte, to the Bloc base members.
Imports galrarix.soltetia.CoreStd

Public Class BlocSignature
    Inherits Bloc


    Public Property Texte As String

End Class
