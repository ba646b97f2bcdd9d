' Holds a notification recipient's cluster, property, employee and optional signature number.
Namespace Bayan.Entities.Extensions.SystemViews
	Public Class WFNotificationRecipient
		Public Property ClusterCode As String
		Public Property PropertyCode As String
		Public Property EmployeeNumber As String
		Public Property SignatureNumber As Int32?
	End Class
End Namespace
