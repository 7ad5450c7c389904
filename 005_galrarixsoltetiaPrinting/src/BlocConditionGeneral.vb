''' <summary>
''' The image of the general conditions, drawn over the page like a logo.
''' </summary>
Public Class BlocConditionGeneral
    Inherits BlocLogo

    Public Property Condition As Image
        Get
            Return Logo
        End Get
        Set(ByVal value As Image)
            Logo = value
        End Set
    End Property

End Class

Public Class BlocConditionGeneralRenderer
    Inherits BlocLogoRenderer

    Public Sub New(ByVal _bloc As BlocConditionGeneral)
        MyBase.New(_bloc)
    End Sub

End Class
