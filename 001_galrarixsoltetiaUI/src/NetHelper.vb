''' <summary>
''' Network helper held by MDIPrincipal (m_NetHelper). The network checks themselves are made by
''' ServiceStd.VPShelper and MDIPrincipal.TestOuverturePort; no member of this class is called.
''' </summary>
Public Class NetHelper

End Class
