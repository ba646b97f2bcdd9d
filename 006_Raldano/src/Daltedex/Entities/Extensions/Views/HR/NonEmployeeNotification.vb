Namespace Daltedex.Entities.Extensions.Views.HR
    ''' <summary>
    ''' A notification whose event names no employee, with the event's date and details and the
    ''' summarized details of the employee record the event carries.
    ''' </summary>
    Public Class NonEmployeeNotification
        Public Property Notification As Notification.General
        Public Property EventDate As DateTime?
        Public Property EmployeeDetails As EmployeeProfile.SummarizedMainDetails
        Public Property EmployeeBasicDetails As EmployeeProfile.BasicDetails
        Public Property EventDetails As String
    End Class
End Namespace
