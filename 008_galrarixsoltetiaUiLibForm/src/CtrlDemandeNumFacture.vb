''' <summary>
''' An assembly-scoped class whose body declares no members or behavior.
''' </summary>
Friend Class CtrlDemandeNumFacture
End Class
