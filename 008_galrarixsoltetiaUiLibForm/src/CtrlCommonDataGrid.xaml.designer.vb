Partial Class CtrlCommonDataGrid
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents DataGrid1 As System.Windows.Controls.DataGrid
End Class
