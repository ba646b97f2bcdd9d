' Builds the recurring-allowance rows of a custom report in memory. It takes the basic details of
' the employees of the current cluster and property, limited by FilterView, and for each employee
' calls PR.GetEmployeePropertyAllowancesView with its cluster, property, number, unit, occupation
' and grade. Each returned allowance becomes one row, and the allowance name, alternate name and
' in-kind flag are added from ST.GetAllowance when the code is set and found. Rows follow employee
' order, then allowance order within each employee, and an employee with no allowances adds no
' row.
Imports Raldano.Bayan.Business.Reports.Views.Custom.Workflow.NewHire

Namespace Bayan.Business.Reports.CustomReport.DataSource
    Public Class EmployeePropertyAllowance
        Inherits Base.Bayan
        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub
        ''' <summary>
        ''' Returns the list as Object, and the list is empty when no employee passes the filter.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            '---------------------------------------------------------------------
            Dim QueryCollection As New List(Of Reports.Views.Custom.Workflow.NewHire.EmployeePropertyAllowance)
            '---------------------------------------------------------------------
            Dim Employee As List(Of Reports.Views.BuiltIn.HR.Employee) = FunctionsModule.GetEmployeeBasicDetails(HR.GetEmployees(ClusterCode, PropertyCode, True), ST.GetOccupations(ClusterCode, PropertyCode), ST.GetGrades(ClusterCode, PropertyCode), FilterView).ToList
            '---------------------------------------------------------------------
            For Each CurrentEmployee In Employee
                ' There is one call per employee plus one ST.GetAllowance call per allowance row,
                ' so the number of calls grows with both counts.
                For Each CurrentRecurringAllowance In PR.GetEmployeePropertyAllowancesView(CurrentEmployee.ClusterCode, CurrentEmployee.PropertyCode, CurrentEmployee.EmployeeNumber, CurrentEmployee.EmployeeUnitID, CurrentEmployee.OccupationCode, CurrentEmployee.GradeCode)
                    Dim EmployeePropertyAllowance As New Reports.Views.Custom.Workflow.NewHire.EmployeePropertyAllowance
                    ' The key fields are copied from the allowance row rather than from
                    ' CurrentEmployee.
                    EmployeePropertyAllowance.ClusterCode = CurrentRecurringAllowance.ClusterCode
                    EmployeePropertyAllowance.PropertyCode = CurrentRecurringAllowance.PropertyCode
                    EmployeePropertyAllowance.EmployeeNumber = CurrentRecurringAllowance.EmployeeNumber
                    EmployeePropertyAllowance.AllowanceCode = CurrentRecurringAllowance.AllowanceCode
                    EmployeePropertyAllowance.AllowanceAmount = CurrentRecurringAllowance.AllowanceAmount
                    '---------------------------------------------------------------------
                    If EmployeePropertyAllowance.AllowanceCode IsNot Nothing Then
                        ' When the code is Nothing, or no allowance is found, the name and in-kind
                        ' fields keep their defaults, but the row is still added.
                        Dim Allowance As Global.Raldano.Bayan.Entities.Allowance = ST.GetAllowance(CurrentRecurringAllowance.ClusterCode, CurrentRecurringAllowance.PropertyCode, CurrentRecurringAllowance.AllowanceCode)
                        If Allowance IsNot Nothing Then
                            EmployeePropertyAllowance.AllowanceName = Allowance.AllowanceName
                            EmployeePropertyAllowance.AllowanceNameAlternate = Allowance.AllowanceNameAlternate
                            EmployeePropertyAllowance.InKind = Allowance.Inkind
                        End If
                    End If
                    '---------------------------------------------------------------------
                    QueryCollection.Add(EmployeePropertyAllowance)
                    '---------------------------------------------------------------------
                Next
            Next
            '---------------------------------------------------------------------
            Return QueryCollection
            '---------------------------------------------------------------------
        End Function
    End Class
End Namespace
