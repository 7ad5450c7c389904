Imports System.Resources

Partial Public Class CboRapportTypeWpf
    Inherits System.Windows.Controls.UserControl
End Class
