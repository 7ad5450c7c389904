' Subclasses BlocGrille without adding members, giving this grid data its own type.
Option Strict On
Option Explicit On
Imports galrarix.soltetia.CoreStd

Public Class BlocGrilleComplement
    Inherits BlocGrille

End Class
