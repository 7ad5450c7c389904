''' <summary>
''' The accessories handed over with the rental: a title and the list as one text, laid out like
''' a remark.
''' </summary>
Public Class BlocAccessoireLouer
    Inherits BlocRemarque

End Class

Public Class BlocAccessoireLouerRenderer
    Inherits BlocRemarqueRenderer

    Public Sub New(ByVal _bloc As BlocAccessoireLouer, ByVal _font As Font, ByVal _pdfTools As PdfTools)
        MyBase.New(_bloc, _font, _pdfTools)
    End Sub

End Class
