' Stores the employee position passed to SendMailForModifiedVacations in a field of the nested
' private ModifiedVacations class.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.HR

Namespace Bayan.Business.PR

    Partial Public Class PR

#Region "Send Mail For Modified Vacations"

        Private Class ModifiedVacations

            ' Fields
            Private mEmployeePosition As EmployeePosition

            ' Methods
            Private Sub SendMailForModifiedVacations(employeeNumber As String, employeePosition As EmployeePosition, grouped As KeyValuePair(Of Employee, IEnumerable(Of EmployeeDataChangeRequestLog)), manager As Boolean)
                ' The field is overwritten on every call, so it holds the most recently passed
                ' position.
                Me.mEmployeePosition = employeePosition

            End Sub

        End Class

#End Region

    End Class

End Namespace
