''' <summary>
''' Holds the caller's print choices with their defaults: an empty title, all rows, fit to page
''' width and portrait. The printer reads them page by page, except Landscape, which reaches the
''' document only when an options object is assigned.
''' </summary>
Public Class DataGridViewPrintOptions
    Public Property TitleToPrint() As String
        Get
            Return m_TitleToPrint
        End Get
        Set(ByVal Value As String)
            m_TitleToPrint = Value
        End Set
    End Property
    Private m_TitleToPrint As String = String.Empty

    Public Property PrintAllRows() As Boolean
        Get
            Return m_PrintAllRows
        End Get
        Set(ByVal Value As Boolean)
            m_PrintAllRows = Value
        End Set
    End Property
    Private m_PrintAllRows As Boolean = True

    Public Property FitToPageWidth() As Boolean
        Get
            Return m_FitToPageWidth
        End Get
        Set(ByVal Value As Boolean)
            m_FitToPageWidth = Value
        End Set
    End Property
    Private m_FitToPageWidth As Boolean = True

    Public Property Landscape() As Boolean
        Get
            Return m_Landscape
        End Get
        Set(ByVal Value As Boolean)
            m_Landscape = Value
        End Set
    End Property
    Private m_Landscape As Boolean = False
End Class
