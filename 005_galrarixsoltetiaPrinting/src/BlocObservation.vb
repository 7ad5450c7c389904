' Holds the texts of an observation block as plain string properties: a block title, two
' subtitles, four signature texts and one beneath them, two date texts and two observation texts.
Imports galrarix.soltetia.CoreStd

Public Class BlocObservation
    Inherits Bloc

    Public Property Titrebloc As String
    Public Property SousTitreAller As String
    Public Property SousTitreRetour As String


    Public Property TexteSignature1 As String
    Public Property TexteSignature2 As String
    Public Property TexteSignature3 As String
    Public Property TexteSignature4 As String
    Public Property TexteSousSignature As String

    Public Property TexteDateLivraisonReelle As String

    Public Property TexteDateRetourReel As String

    Public Property TexteObservation1 As String
    Public Property TexteObservation2 As String
End Class
