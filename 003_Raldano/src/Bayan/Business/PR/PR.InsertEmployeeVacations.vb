' Within EmployeeVacationInsertedAddedOrModified, adds a positive "Vacation Reinstatement" accrual
' transaction equal to the vacation's days to the given context.
Imports Raldano.Bayan.Base.Contract
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.ST

Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Insert Vacation Days Accrual Transaction"

        Partial Class EmployeeVacationInsertedAddedOrModified

            ' Methods
            Private Sub InsertVacationDaysAccrualTransaction(context As IPRModelContext, employeeVacation As EmployeeVacation)

                ' The key written here (cluster, property, employee, vacation type and StartDate
                ' as TransactionDate) is the same one DeleteVacationDaysAccrualTransaction
                ' searches on. The entry is only added to the context set, and only under the
                ' vacation's own type code.
                context.VacationDaysAccrualTransactions.Add(
                    New VacationDaysAccrualTransaction With {
                        .ClusterCode = employeeVacation.ClusterCode,
                        .PropertyCode = employeeVacation.PropertyCode,
                        .EmployeeNumber = employeeVacation.EmployeeNumber,
                        .VacationTypeCode = employeeVacation.VacationTypeCode,
                        .TransactionDate = employeeVacation.StartDate,
                        .TransactionDescription = "Vacation Reinstatement",
                        .Amount = employeeVacation.VacationDays,
                        .User = employeeVacation.User
                })

            End Sub

        End Class

#End Region

    End Class
End Namespace
