''' <summary>
''' Holds a total, two nullable font sizes and a MasqueLigneZero flag defaulting to False.
''' </summary>
Public Class BlocRecapFacture
 Inherits Bloc

 Public Property TotalGeneral As Decimal

 Public Property TaillePoliceLignes As Short?
 Public Property TaillePoliceTotal As Short?

 Public Property MasqueLigneZero As Boolean = False
End Class
