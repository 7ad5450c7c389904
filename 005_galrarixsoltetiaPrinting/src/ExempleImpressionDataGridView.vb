''' <summary>
''' Declares a class whose only member is an empty public constructor, so instances carry no state
''' or behavior.
''' </summary>
Public Class ExempleImpressionDataGridView
	Public Sub New()


	End Sub

End Class
