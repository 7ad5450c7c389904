Partial Class CtrlCboArticleComptableWpf
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents CboGridArticleComptable1 As CboArticleComptable
    Friend WithEvents BtnNewArticle As System.Windows.Controls.Button
    Friend WithEvents BtnRefresh As System.Windows.Controls.Button
End Class
