''' <summary>
''' Setting AppContext stores the settings and passes the same object to the embedded
''' CtrlOngletManagementWPF1 control, and PerformLoad hands loading to that control.
''' </summary>
Public Class FrmContainerManagement

  Private m_AppContext As CoreStd.ParametrageGeneral

  Public Property AppContext() As CoreStd.ParametrageGeneral
    Get
      Return m_AppContext
    End Get
    Set(ByVal value As CoreStd.ParametrageGeneral)
      m_AppContext = value
      CtrlOngletManagementWPF1.AppContext = value
    End Set
  End Property

  Public Sub PerformLoad()
    CtrlOngletManagementWPF1.PerformLoad()
  End Sub


End Class
