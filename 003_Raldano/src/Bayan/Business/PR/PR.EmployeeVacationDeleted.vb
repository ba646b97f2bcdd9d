' Holds a deleted employee vacation together with a flag telling whether it had been posted.
Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Employee Vacation Deleted"

        Public Class EmployeeVacationDeleted

            ' Properties
            Public Property EmployeeVacation As Entities.EmployeeVacation
            Public Property IsPosted As Boolean

        End Class

#End Region

    End Class
End Namespace
