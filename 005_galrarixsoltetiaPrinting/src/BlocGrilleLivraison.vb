' A BlocGrille subtype that declares no members of its own.
Imports galrarix.soltetia.CoreStd
Public Class BlocGrilleLivraison
    Inherits BlocGrille



End Class
