''' <summary>
''' Holds two text properties, TitreInterne and TexteContenu, with no behaviour.
''' </summary>
Public Class BlocRemarque
 Inherits Bloc

 Public Property TitreInterne As String
 Public Property TexteContenu As String

End Class
