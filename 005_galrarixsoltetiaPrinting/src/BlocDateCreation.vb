''' <summary>
''' The creation date shown in the document header.
''' </summary>
Public Class BlocDateCreation
    Inherits Bloc

    Public Property DateCreation As DateTime

End Class
