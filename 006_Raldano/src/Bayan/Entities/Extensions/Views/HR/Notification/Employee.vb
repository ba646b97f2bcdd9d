' Adds to the General notification view the employee's summarized profile details and a picture
' URL held as a plain string.
Namespace Bayan.Entities.Extensions.Views.HR.Notification

    Public Class Employee
        Inherits General
        Public Property EmployeeSummarizedMainDetails As Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails
        Public Property EmployeePictureUrl As String
    End Class
End Namespace
