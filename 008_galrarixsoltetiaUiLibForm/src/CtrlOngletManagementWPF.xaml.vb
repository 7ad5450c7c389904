' Code-behind of a WPF control that keeps the ParametrageGeneral instance its host assigns through
' AppContext; PerformLoad has an empty body.
Imports galrarix.soltetia.CoreStd

Partial Public Class CtrlOngletManagementWPF

    Private m_AppContext As ParametrageGeneral
    Property AppContext() As ParametrageGeneral
        Get
            Return Me.m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            Me.m_AppContext = value
        End Set
    End Property

    Public Sub PerformLoad()

    End Sub

End Class
