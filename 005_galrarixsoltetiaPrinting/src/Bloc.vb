''' <summary>
''' Base of the data blocks of a printed document: the area it is drawn in (set by the document
''' printer before rendering) and the currency symbol its amounts are shown with.
''' </summary>
Public MustInherit Class Bloc

    Public Property Rectangle As RectangleF
    Public Property Devise As String

End Class
