' Builds flat report rows listing each filtered employee's allowances for the current payroll
' month, one class for profile-level allowances and one for property-level allowances. Both
' classes get the payroll month and employee list once, then loop over employees and their
' allowances, adding each allowance's name from the allowance setup before appending the row to a
' list. Cluster and property codes, the PR and ST helpers and FilterView all come from the shared
' base class set up by the constructor.
Namespace Bayan.Business.Reports.CustomReport.DataSource.PersonalActionForm
    Partial Public Class EmployeeProfileAllowance
        Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.Bayan

        Public Sub New(ByRef DataContextParameter As Bayan.EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        ''' <summary>
        ''' Returns rows grouped by employee in EmployeeList order, with each employee's allowances
        ''' in the order the PR call yields them; if no employee matches the filter, the list is
        ''' empty.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Dim DataSource As New List(Of Bayan.Business.Reports.Views.Custom.HR.PersonalActionForm.EmployeeProfileAllowance)
            ' Read once before the loop so that every employee's allowances are evaluated against
            ' the same payroll month.
            Dim LastPayrollMonth = Me.PR.GetCurrentPayrollMonth(Me.ClusterCode, Me.PropertyCode)

            ' The join keeps only employees whose cluster, property and employee number all match
            ' a FilterView row; an employee matched by two filter rows is listed, and reported,
            ' twice.
            Dim EmployeeList = (From Employee In Me.ST.GetEmployees(Me.ClusterCode, Me.PropertyCode, True)
                                Join Filter In Me.FilterView On Employee.ClusterCode Equals Filter.ClusterCode And Employee.PropertyCode Equals Filter.PropertyCode And Employee.EmployeeNumber Equals Filter.EmployeeNumber
                                Select Employee).ToList()
            For Each Employee In EmployeeList
                ' The Before Payroll Calculation view is used, so the amounts come from the
                ' profile as it stands and not from a finished payroll run.
                Dim EmployeeProfileAllowance = Me.PR.GetEmployeeProfileAllowancesViewBeforePayrollCalculation(Employee, LastPayrollMonth, "ALL")
                For Each Allowance In EmployeeProfileAllowance
                    Dim EmployeeProfileAllowanceObject As New Bayan.Business.Reports.Views.Custom.HR.PersonalActionForm.EmployeeProfileAllowance
                    ' Looked up per allowance row, so the same code is fetched again for each
                    ' employee who has it.
                    Dim AllowanceVariable = Me.ST.GetAllowance(Me.ClusterCode, Me.PropertyCode, Allowance.AllowanceCode)
                    With EmployeeProfileAllowanceObject
                        .ClusterCode = Allowance.ClusterCode
                        .PropertyCode = Allowance.PropertyCode
                        .EmployeeNumber = Allowance.EmployeeNumber
                        .AllowanceCode = Allowance.AllowanceCode
                        ' The null-conditional leaves both names as Nothing when no allowance
                        ' setup exists for the code, instead of throwing; the row is still added.
                        .AllowanceName = AllowanceVariable?.AllowanceName
                        .AllowanceNameAlternate = AllowanceVariable?.AllowanceNameAlternate
                        .AllowanceAmount = Allowance.AllowanceAmount
                        .OriginalAmount = Allowance.OriginalAmount
                        .StartDate = Allowance.StartDate
                        .EndDate = Allowance.EndDate
                        .AllowanceDays = Allowance.AllowanceDays
                        .Daily = Allowance.Daily
                        .DependantCount = Allowance.DependantCount
                        .IncludedDependants = Allowance.IncludedDependants
                        .IsSchoolingAllowance = Allowance.IsSchoolingAllowance
                    End With
                    DataSource.Add(EmployeeProfileAllowanceObject)
                Next
            Next
            Return DataSource
        End Function
    End Class

    Partial Public Class EmployeePropertyAllowance
        Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.Bayan

        Public Sub New(ByRef DataContextParameter As Bayan.EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        ''' <summary>
        ''' Same flow as the profile version, except that allowances come from the property-level
        ''' rules and so depend on the employee's unit, occupation and grade.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Dim DataSource As New List(Of Bayan.Business.Reports.Views.Custom.HR.PersonalActionForm.EmployeePropertyAllowance)
            Dim LastPayrollMonth = Me.PR.GetCurrentPayrollMonth(Me.ClusterCode, Me.PropertyCode)
            ' The payroll setup is fetched once and passed into every employee's allowance call.
            Dim Setup = Me.ST.GetPayrollSetup(Me.ClusterCode, Me.PropertyCode)
            Dim EmployeeList = (From Employee In Me.ST.GetEmployees(Me.ClusterCode, Me.PropertyCode, True)
                                Join Filter In Me.FilterView On Employee.ClusterCode Equals Filter.ClusterCode And Employee.PropertyCode Equals Filter.PropertyCode And Employee.EmployeeNumber Equals Filter.EmployeeNumber
                                Select Employee).ToList()

            For Each Employee In EmployeeList
                ' Unit, occupation and grade are taken from the employee record, so each employee
                ' can receive a different set of property allowances for the same month.
                Dim EmployeePropertyAllowance = Me.PR.GetEmployeePropertyAllowancesViewBeforeCalculation(Employee, LastPayrollMonth, "ALL", Setup, Employee.UnitID, Employee.OccupationCode, Employee.GradeCode)
                For Each Allowance In EmployeePropertyAllowance
                    Dim EmployeeProfileAllowanceObject As New Bayan.Business.Reports.Views.Custom.HR.PersonalActionForm.EmployeePropertyAllowance
                    ' As in the profile version, a missing setup record leaves AllowanceName and
                    ' AllowanceNameAlternate as Nothing.
                    Dim AllowanceVariable = Me.ST.GetAllowance(Me.ClusterCode, Me.PropertyCode, Allowance.AllowanceCode)
                    With EmployeeProfileAllowanceObject
                        .ClusterCode = Allowance.ClusterCode
                        .PropertyCode = Allowance.PropertyCode
                        .EmployeeNumber = Allowance.EmployeeNumber
                        .AllowanceCode = Allowance.AllowanceCode
                        .AllowanceName = AllowanceVariable?.AllowanceName
                        .AllowanceNameAlternate = AllowanceVariable?.AllowanceNameAlternate
                        .AllowanceAmount = Allowance.AllowanceAmount
                        .OriginalAmount = Allowance.OriginalAmount
                        .StartDate = Allowance.StartDate
                        .EndDate = Allowance.EndDate
                        .AllowanceDays = Allowance.AllowanceDays
                        .Daily = Allowance.Daily
                        .DependantCount = Allowance.DependantCount
                        .IncludedDependants = Allowance.IncludedDependants
                        .IsSchoolingAllowance = Allowance.IsSchoolingAllowance
                    End With
                    DataSource.Add(EmployeeProfileAllowanceObject)
                Next
            Next
            ' Returned as Object to satisfy the base override, though the runtime type is a List
            ' of EmployeePropertyAllowance.
            Return DataSource
        End Function
    End Class
End Namespace
