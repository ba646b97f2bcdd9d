Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports

''' <summary>
''' One employee in one pay month for the payroll lists and sheets: the payroll line's employee,
''' unit and currency columns with the month's salary totals beside them.
''' </summary>
Public Class MonthlyPayrollListHelperView
    Inherits Views.Custom.Payroll.MonthlyPayrollList.Payroll

    ''' <summary>
    ''' Each salary total in this class is copied from the payroll line's nullable column of the
    ''' same name, with a missing value read as 0, so a report cannot tell a blank total from a real
    ''' zero.
    ''' </summary>
    Public Property NetSalary As Decimal
    Public Property BasicSalary As Decimal
    Public Property ActualBasicSalary As Decimal
    Public Property TotalAllowances As Decimal
    Public Property TotalInkindAllowances As Decimal
    Public Property GrossSalary As Decimal
    Public Property DueSalary As Decimal
    Public Property TotalDeductions As Decimal
    ''' <summary>
    ''' Kept as Decimal like the payroll column it is copied from, so a fractional day count passes
    ''' through without rounding.
    ''' </summary>
    Public Property WorkingDays As Decimal
    Public Property InKind As Boolean
End Class

Partial Module FunctionsModule

    ''' <summary>
    ''' Joins the monthly payroll records with the filter (employee and pay month), the employees,
    ''' and their occupation and grade (left joins), giving one row per employee and pay month
    ''' with the names, unit, currency and salary totals; missing totals read as zero.
    ''' </summary>
    Public Function GetMonthlyPayrollListHelperView(MonthlyPayrolls As IQueryable(Of MonthlyPayroll),
                                                    Employees As IQueryable(Of Employee),
                                                    Occupations As IQueryable(Of Occupation),
                                                    Grades As IQueryable(Of Grade),
                                                    Filter As IQueryable(Of FilterView)) As IQueryable(Of MonthlyPayrollListHelperView)
        ' The filter and employee joins are inner joins, so a payroll line is dropped when its
        ' employee and pay month are not in the filter or its employee record is missing, and a
        ' filter holding the same employee and month twice yields the row twice. Occupation and
        ' grade are matched by the payroll line's codes within its cluster and property, unlike
        ' GetEmployeeBasicDetails, which uses the employee's codes alone; an unmatched code keeps
        ' the row with blank names. The Is Nothing checks give those blanks when this runs over
        ' in-memory sequences, where DefaultIfEmpty yields Nothing.
        Return From Payroll In MonthlyPayrolls
               Join F In Filter On Payroll.ClusterCode Equals F.ClusterCode And Payroll.PropertyCode Equals F.PropertyCode And
                                   Payroll.EmployeeNumber Equals F.EmployeeNumber And Payroll.PayMonth Equals F.PayMonth
               Join Employee In Employees On Payroll.ClusterCode Equals Employee.ClusterCode And Payroll.PropertyCode Equals Employee.PropertyCode And
                                             Payroll.EmployeeNumber Equals Employee.EmployeeNumber
               Group Join Occupation In Occupations On Payroll.ClusterCode Equals Occupation.ClusterCode And Payroll.PropertyCode Equals Occupation.PropertyCode And
                                                       Payroll.OccupationCode Equals Occupation.OccupationCode Into OccupationGroup = Group
               From Occupation In OccupationGroup.DefaultIfEmpty()
               Group Join Grade In Grades On Payroll.ClusterCode Equals Grade.ClusterCode And Payroll.PropertyCode Equals Grade.PropertyCode And
                                             Payroll.GradeCode Equals Grade.GradeCode Into GradeGroup = Group
               From Grade In GradeGroup.DefaultIfEmpty()
               Select New MonthlyPayrollListHelperView With {
                   .ClusterCode = Payroll.ClusterCode,
                   .PropertyCode = Payroll.PropertyCode,
                   .EmployeeNumber = Payroll.EmployeeNumber,
                   .PayMonth = Payroll.PayMonth,
                   .EmployeeShortName = Employee.EmployeeShortName,
                   .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                   .EmployeeStandardName = Employee.EmployeeStandardName,
                   .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                   .EmployeeFullName = Employee.EmployeeFullName,
                   .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                   .EmployeeUnitID = If(Payroll.UnitID, 0),
                   .EmployeeTypeCode = Payroll.EmployeeTypeCode,
                   .OccupationCode = Payroll.OccupationCode,
                   .OccupationName = If(Occupation Is Nothing, Nothing, Occupation.OccupationName),
                   .OccupationNameAlternate = If(Occupation Is Nothing, Nothing, Occupation.OccupationNameAlternate),
                   .GradeCode = Payroll.GradeCode,
                   .GradeName = If(Grade Is Nothing, Nothing, Grade.GradeName),
                   .GradeNameAlternate = If(Grade Is Nothing, Nothing, Grade.GradeNameAlternate),
                   .CurrencyCode = Payroll.CurrencyCode,
                   .CurrencyName = If(Employee.Currency Is Nothing, Nothing, Employee.Currency.CurrencyName),
                   .CurrencyNameAlternate = If(Employee.Currency Is Nothing, Nothing, Employee.Currency.CurrencyNameAlternate),
                   .CurrencyDecimals = If(Employee.Currency Is Nothing, 0, Employee.Currency.CurrencyDecimals),
                   .StartDate = Employee.StartDate,
                   .CanViewSalaries = F.CanViewSalaries,
                   .NetSalary = If(Payroll.NetSalary, 0D),
                   .BasicSalary = If(Payroll.BasicSalary, 0D),
                   .ActualBasicSalary = If(Payroll.ActualBasicSalary, 0D),
                   .TotalAllowances = If(Payroll.TotalAllowances, 0D),
                   .TotalInkindAllowances = If(Payroll.TotalInkindAllowances, 0D),
                   .GrossSalary = If(Payroll.GrossSalary, 0D),
                   .DueSalary = If(Payroll.DueSalary, 0D),
                   .TotalDeductions = If(Payroll.TotalDeductions, 0D),
                   .WorkingDays = If(Payroll.WorkingDays, 0D)}
    End Function

End Module

End Namespace
