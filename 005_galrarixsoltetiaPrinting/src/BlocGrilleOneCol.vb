''' <summary>
''' Extends BlocGrille with one text label and seven Decimal amounts, held as auto-properties with
''' no logic of their own.
''' </summary>
Public Class BlocGrilleOneCol
    Inherits BlocGrille

    Public Property Libelle As String
    Public Property Caution As Decimal
    Public Property Qty As Decimal
    Public Property TarifUnitaire As Decimal
    Public Property TotalLigne As Decimal
    Public Property Tva As Decimal
    Public Property Arrhes As Decimal
    Public Property DepotGarantie As Decimal
End Class
