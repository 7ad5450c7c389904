''' <summary>
''' Plain data holder for one grid row, extending BlocGrille with three text and five decimal
''' properties and no behaviour of its own.
''' </summary>
Public Class BlocGrilleItemLouer
 Inherits BlocGrille

 Public Property Libelle As String
 Public Property LivrAller As String
 Public Property LivrRetour As String
 Public Property Caution As Decimal
 Public Property Qty As Decimal
 Public Property TarifUnitaire As Decimal
 Public Property TotalLigne As Decimal
 Public Property Tva As Decimal

End Class
