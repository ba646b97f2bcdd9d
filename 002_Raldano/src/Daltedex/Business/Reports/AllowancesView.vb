' Holds cluster, property and allowance codes with a recurring flag, and has no logic.
Namespace Daltedex.Business.Reports
	Public Class AllowancesView

		Public Property ClusterCode As String

		Public Property PropertyCode As String

		Public Property AllowanceCode As String

		''' <summary>
		''' Defaults to False unless set.
		''' </summary>
		Public Property Recurring As Boolean

	End Class
End Namespace
