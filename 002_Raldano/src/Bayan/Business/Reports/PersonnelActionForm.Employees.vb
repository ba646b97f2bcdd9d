' The personnel action form's employee data set (PersonnelActionForm.vb), built as the employee profile data source builds it.
Namespace Bayan.Business.Reports
    Partial Public Class PersonnelActionForm

        ''' <summary>
        ''' The employee rows of the employees in FilterView, with occupation, grade and three-level admin unit details.
        ''' </summary>
        Private Function GetEmployeesDataSource() As List(Of Views.BuiltIn.HR.Employee)
            Dim Employees As List(Of Views.BuiltIn.HR.Employee) = FunctionsModule.GetEmployeeBasicDetails(HR.GetEmployees(ClusterCode, PropertyCode, True), ST.GetOccupations(ClusterCode, PropertyCode), ST.GetGrades(ClusterCode, PropertyCode), FilterView).ToList()
            Call ApplyThreeLevelAdminUnitView(Me.ST, ClusterCode, PropertyCode, Employees)
            Return Employees
        End Function

    End Class
End Namespace
