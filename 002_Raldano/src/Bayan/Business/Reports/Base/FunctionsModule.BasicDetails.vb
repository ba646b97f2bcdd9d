' The employees' basic details the Bayan reports read (GetEmployeeBasicDetails, GetMonthlyPayrollBasicDetails):
' each employee the filter keeps, with its occupation and grade
' (left empty where the employee has none). The unit levels are filled afterwards by
' ApplyThreeLevelAdminUnitView, as the callers do.
Imports System.Runtime.CompilerServices
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.Reports

Partial Module FunctionsModule

    ''' <summary>
    ''' Declared as an extension, so callers can write
    ''' Employees.GetEmployeeBasicDetails(Occupations, Grades, Filter). Nothing is read until the
    ''' returned query is enumerated, and all four sources are composed into one query, so they must
    ''' be translatable by the same query provider.
    ''' </summary>
    <Extension()>
    Public Function GetEmployeeBasicDetails(ByVal Employees As IQueryable(Of Entities.Employee), ByVal Occupations As IQueryable(Of Entities.Occupation), ByVal Grades As IQueryable(Of Entities.Grade), ByVal Filter As IQueryable(Of FilterView)) As IQueryable(Of Views.BuiltIn.HR.Employee)
        ' The Filter join is inner and keyed on cluster, property and employee number only. An
        ' employee with no filter row is dropped, and one with two filter rows, for example for
        ' two pay months, comes out twice. Occupations and grades are matched on their code alone,
        ' so the caller decides their scope. A missing UnitID becomes 0, and
        ' ApplyThreeLevelAdminUnitView then looks up unit 0, which throws unless the property has
        ' a unit with that ID.
        Return From E In Employees
               Join F In Filter On E.ClusterCode Equals F.ClusterCode And E.PropertyCode Equals F.PropertyCode And E.EmployeeNumber Equals F.EmployeeNumber
               Group Join O In Occupations On E.OccupationCode Equals O.OccupationCode Into EO = Group
               From O In EO.DefaultIfEmpty()
               Group Join G In Grades On E.GradeCode Equals G.GradeCode Into EG = Group
               From G In EG.DefaultIfEmpty()
               Select New Views.BuiltIn.HR.Employee With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                   .EmployeeShortName = E.EmployeeShortName, .EmployeeShortNameAlternate = E.EmployeeShortNameAlternate,
                   .EmployeeStandardName = E.EmployeeStandardName, .EmployeeStandardNameAlternate = E.EmployeeStandardNameAlternate,
                   .EmployeeFullName = E.EmployeeFullName, .EmployeeFullNameAlternate = E.EmployeeFullNameAlternate,
                   .EmployeeUnitID = If(E.UnitID, 0), .OccupationCode = E.OccupationCode, .OccupationName = O.OccupationName, .OccupationNameAlternate = O.OccupationNameAlternate,
                   .GradeCode = E.GradeCode, .GradeName = G.GradeName, .GradeNameAlternate = G.GradeNameAlternate,
                   .CurrencyCode = E.CurrencyCode, .EmployeeTypeCode = E.EmployeeTypeCode, .EmployeeStateCode = E.EmployeeStateCode, .Archived = E.Archived,
                   .TerminationDate = E.TerminationDate, .StartDate = E.StartDate, .StartBasicSalary = E.StartBasicSalary, .CurrentBasicSalary = E.CurrentBasicSalary}
    End Function

    ''' <summary>
    ''' The basic details per payroll month: the month's own unit, type, occupation, grade and
    ''' currency, with the employee's names and numbers.
    ''' </summary>
    Public Function GetMonthlyPayrollBasicDetails(ByVal MonthlyPayrolls As IQueryable(Of Entities.MonthlyPayroll), ByVal Employees As IQueryable(Of Entities.Employee), ByVal Occupations As IQueryable(Of Entities.Occupation), ByVal Grades As IQueryable(Of Entities.Grade), ByVal Filter As IQueryable(Of FilterView)) As IQueryable(Of Views.BuiltIn.Payroll.Employee)
        ' PayMonth is in neither join key, so each payroll row pairs with every filter row of its
        ' employee. Two filter rows for months A and B over payroll rows for A and B give four
        ' rows. The inner Employees join drops payroll rows that have no employee record. Unit,
        ' type, occupation, grade, currency and basic salary come from the month row. State,
        ' archived flag, dates, start salary and the national and social security numbers come
        ' from the employee.
        Return From M In MonthlyPayrolls
               Join E In Employees On M.ClusterCode Equals E.ClusterCode And M.PropertyCode Equals E.PropertyCode And M.EmployeeNumber Equals E.EmployeeNumber
               Join F In Filter On M.ClusterCode Equals F.ClusterCode And M.PropertyCode Equals F.PropertyCode And M.EmployeeNumber Equals F.EmployeeNumber
               Group Join O In Occupations On M.OccupationCode Equals O.OccupationCode Into MO = Group
               From O In MO.DefaultIfEmpty()
               Group Join G In Grades On M.GradeCode Equals G.GradeCode Into MG = Group
               From G In MG.DefaultIfEmpty()
               Select New Views.BuiltIn.Payroll.Employee With {.ClusterCode = M.ClusterCode, .PropertyCode = M.PropertyCode, .EmployeeNumber = M.EmployeeNumber, .PayMonth = M.PayMonth,
                   .EmployeeShortName = E.EmployeeShortName, .EmployeeShortNameAlternate = E.EmployeeShortNameAlternate,
                   .EmployeeStandardName = E.EmployeeStandardName, .EmployeeStandardNameAlternate = E.EmployeeStandardNameAlternate,
                   .EmployeeFullName = E.EmployeeFullName, .EmployeeFullNameAlternate = E.EmployeeFullNameAlternate,
                   .EmployeeUnitID = If(M.UnitID, 0), .OccupationCode = M.OccupationCode, .OccupationName = O.OccupationName, .OccupationNameAlternate = O.OccupationNameAlternate,
                   .GradeCode = M.GradeCode, .GradeName = G.GradeName, .GradeNameAlternate = G.GradeNameAlternate,
                   .CurrencyCode = M.CurrencyCode, .EmployeeTypeCode = M.EmployeeTypeCode, .EmployeeStateCode = E.EmployeeStateCode, .Archived = E.Archived,
                   .TerminationDate = E.TerminationDate, .StartDate = E.StartDate, .StartBasicSalary = E.StartBasicSalary, .CurrentBasicSalary = M.BasicSalary,
                   .NationalNumber = E.NationalNumber, .SSNumber = E.SSNumber}
    End Function

End Module

End Namespace
