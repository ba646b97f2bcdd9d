' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/EmployeeCurrentBalance.vb (the sibling line's report), in the Daltedex types.
Namespace Daltedex.Business.Reports.CustomReport.DataSource
    ''' <summary>
    ''' Each employee kept by FilterView gets one current-balance row for each accrued vacation
    ''' type.
    ''' </summary>
    Public Class EmployeeCurrentBalance
        Inherits Base.Daltedex

        Public Sub New(ByRef DataContextParameter As EntityFramework.DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        ''' <summary>
        ''' Data set "EmployeeVacationBalance": the current balance of each accrued vacation type for each
        ''' employee in FilterView.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Dim Result As New List(Of Reports.Views.Custom.HR.EmployeeVacationBalance)
            ' Only types whose Accrued is True are kept, so no other type gets a row for any
            ' employee; if no type is accrued, the result is empty.
            Dim VacationTypes = ST.GetVacationTypes(ClusterCode, PropertyCode).Where(Function(x) x.Accrued = True).ToList()
            ' The inner join on cluster, property and employee number drops employees that
            ' FilterView does not list, and repeats an employee once for each matching FilterView
            ' row.
            Dim Employees = (From Employee In HR.GetEmployees(ClusterCode, PropertyCode, True)
                             Join Filter In FilterView On Employee.ClusterCode Equals Filter.ClusterCode And Employee.PropertyCode Equals Filter.PropertyCode And Employee.EmployeeNumber Equals Filter.EmployeeNumber
                             Select Employee).ToList()
            ' The nested loops form a cross product: 3 employees and 2 accrued types give 6 rows
            ' in employee order. Each row makes its own GetEmployeeVacationCurrentBalance call, so
            ' the number of lookups is employees times types.
            For Each Employee In Employees
                For Each VacationType In VacationTypes
                    Result.Add(New Reports.Views.Custom.HR.EmployeeVacationBalance With {
                        .ClusterCode = Employee.ClusterCode,
                        .PropertyCode = Employee.PropertyCode,
                        .EmployeeNumber = Employee.EmployeeNumber,
                        .VacationTypeCode = VacationType.VacationTypeCode,
                        .VacationTypeName = VacationType.VacationTypeName,
                        .VacationTypeNameAlternate = VacationType.VacationTypeNameAlternate,
                        .CurrentBalance = HR.GetEmployeeVacationCurrentBalance(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, VacationType.VacationTypeCode)})
                Next
            Next
            Return Result
        End Function
    End Class
End Namespace
