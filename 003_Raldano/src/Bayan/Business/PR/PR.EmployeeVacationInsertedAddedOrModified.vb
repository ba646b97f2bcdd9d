' Pairs the previous and new state of an employee vacation with a posted flag for handling
' inserts, additions or modifications.
Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Employee Vacation Inserted, Added Or Modified"

        Public Class EmployeeVacationInsertedAddedOrModified

            ' Properties
            Public Property oldEmployeeVacation As Entities.EmployeeVacation
            Public Property newEmployeeVacation As Entities.EmployeeVacation
            Public Property isPosted As Boolean

        End Class

#End Region

    End Class
End Namespace
