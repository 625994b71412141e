' Stand-in for C1.Win.C1Input, a control library that no package serves here: a plain Button that
' carries the visual style the forms set.
Namespace Global.C1.Win.C1Input

	Public Enum VisualStyle
		Office2007Blue
	End Enum

	Public Class C1Button
		Inherits System.Windows.Forms.Button

		Public Property VisualStyleBaseStyle As VisualStyle
	End Class
End Namespace
