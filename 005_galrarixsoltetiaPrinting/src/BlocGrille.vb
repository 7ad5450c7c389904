' Holds the layout and content data of a grid block, the object handed to BlocGrilleRenderer's
' constructor. It carries titles for the block, for the grid and for column pairs, header text and
' a width for up to twelve columns plus a total cell, heights for each part of the table, flags
' about splitting and drawing, the list of lines and decimal totals.
Imports galrarix.soltetia.CoreStd
Public Class BlocGrille
    Inherits Bloc

    ''' <summary>
    ''' Starts as a fixed literal, as does TitreAuDessusGrille2, so these two titles are never
    ''' Nothing unless a caller assigns Nothing.
    ''' </summary>
    Public Property TitreBloc As String = "titre bloc"
    Public Property SurTitreCol3et4 As String
    Public Property SurTitreCol5et6 As String

    Public Property TitreAuDessusGrille2 As String = "titre grille2"

    ' Titres des colonnes
    Public Property TitreCol1 As String
    Public Property TitreCol2 As String
    Public Property TitreCol3 As String

    Public Property TitreCol4 As String
    Public Property TitreCol5 As String
    Public Property TitreCol6 As String

    Public Property TitreCol7 As String
    Public Property TitreCol8 As String
    Public Property TitreCol9 As String
    Public Property TitreCol10 As String
    Public Property TitreCol11 As String
    Public Property TitreCol12 As String
    Public Property TitreLigneTotal As String

    Public Property TailleCol1 As Single
    Public Property TailleCol2 As Single
    Public Property TailleCol3 As Single

    Public Property TailleCol4 As Single
    Public Property TailleCol5 As Single
    Public Property TailleCol6 As Single

    Public Property TailleCol7 As Single
    Public Property TailleCol8 As Single
    Public Property TailleCol9 As Single
    Public Property TailleCol10 As Single
    Public Property TailleCol11 As Single
    Public Property TailleCol12 As Single
    Public Property TailleCaseTotal As Single

    Public Property HauteurTitreBloc As Single
    Public Property HauteurEnteteTableau As Single
    Public Property HauteurContenuTableau As Single
    Public Property HauteurPiedTableau As Single
    Public Property LargeurTableau As Single
    Public Property HauteurTotalTableau As Single
    Public Property TotalGeneral As Decimal
    Public Property TableauScinde As Boolean
    Public Property TableauDessine As Boolean
    Public Property EnregistrementDejaEcrit As Integer
    Public Property HauteurContenuTab1 As Single
    Public Property HauteurContenuTab2 As Single
    ''' <summary>
    ''' The list is created with each instance, so callers can add LigneGrille items at once without
    ''' creating it first.
    ''' </summary>
    Public Property LigneGrilleList As New List(Of LigneGrille)
    ' Colonne totaux de fin
    Public Property TotalHT As Decimal
    Public Property TotalTva As Decimal

End Class
