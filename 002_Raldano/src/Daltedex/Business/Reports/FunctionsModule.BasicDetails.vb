' The employees' basic details the Daltedex reports read (GetEmployeeBasicDetails, GetTrainingEmployeeBasicDetails):
' each employee the filter keeps, with its occupation and grade
' (left empty where the employee has none). The unit levels are filled afterwards by
' ApplyThreeLevelAdminUnitView, as the callers do.
Imports System.Runtime.CompilerServices
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports

Partial Module FunctionsModule

    <Extension()>
    Public Function GetEmployeeBasicDetails(ByVal Employees As IQueryable(Of Entities.Employee), ByVal Occupations As IQueryable(Of Entities.Occupation), ByVal Grades As IQueryable(Of Entities.Grade), ByVal Filter As IQueryable(Of FilterView)) As IQueryable(Of Views.BuiltIn.HR.Employee)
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
    ''' The trainees' basic details: the same projection, joined by the training report to the
    ''' employees' courses.
    ''' </summary>
    Public Function GetTrainingEmployeeBasicDetails(ByVal Employees As IQueryable(Of Entities.Employee), ByVal Occupations As IQueryable(Of Entities.Occupation), ByVal Grades As IQueryable(Of Entities.Grade), ByVal Filter As IQueryable(Of FilterView)) As IQueryable(Of Views.BuiltIn.HR.Employee)
        Return GetEmployeeBasicDetails(Employees, Occupations, Grades, Filter)
    End Function

End Module

End Namespace
