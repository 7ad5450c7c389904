Partial Public Class CboItems
    ''' <summary>
    ''' Sort modes for ModeClassementItem, as ItemData.GetItemList reads them (2 = by label).
    ''' Invoicing screens list the items by label.
    ''' </summary>
    Public Enum ClassementModeEnum As Short
        ClassementFacturation = ModeClassementItemEnum.ParOrdreAlphabetique
    End Enum
End Class
