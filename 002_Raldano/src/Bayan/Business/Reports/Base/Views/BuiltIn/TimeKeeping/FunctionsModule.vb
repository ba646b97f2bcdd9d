' The timekeeping reports' basic details of the employees (GetEmployeeBasicDetailsForTimeKeeping), which
' the reports call in this namespace.
Namespace Bayan.Business.Reports.Views.BuiltIn.TimeKeeping

''' <summary>
''' Members of a VB module are shared and can be called without naming the module, so report code
''' can call GetEmployeeBasicDetailsForTimeKeeping directly.
''' </summary>
Public Module FunctionsModule

    ''' <summary>
    ''' The basic details the timekeeping reports (badges) read: the employee's names in its four
    ''' parts, occupation, grade, birth and corporate start dates, photo, nationality and the two
    ''' timekeeping numbers, for each employee the filter keeps.
    ''' </summary>
    Public Function GetEmployeeBasicDetailsForTimeKeeping(ByVal Employees As IQueryable(Of Global.Raldano.Bayan.Entities.Employee), ByVal Occupations As IQueryable(Of Global.Raldano.Bayan.Entities.Occupation), ByVal Grades As IQueryable(Of Global.Raldano.Bayan.Entities.Grade), ByVal Filter As IQueryable(Of Reports.FilterView)) As IQueryable(Of Employee)
        ' The query builds a composed IQueryable and runs only when a caller enumerates it. The
        ' inner join on cluster, property and employee number keeps only employees that have a
        ' matching filter row. If two filter rows match the same employee, that employee is
        ' returned twice. Each Group Join followed by DefaultIfEmpty is a left outer join. Because
        ' of that, an employee with no matching occupation or grade still appears, with those
        ' names left empty. The occupation and grade joins match on their codes alone, so an
        ' employee repeats once for each occupation or grade row that shares that code. A null
        ' UnitID is returned as 0.
        Return From E In Employees
               Join F In Filter On E.ClusterCode Equals F.ClusterCode And E.PropertyCode Equals F.PropertyCode And E.EmployeeNumber Equals F.EmployeeNumber
               Group Join O In Occupations On E.OccupationCode Equals O.OccupationCode Into EO = Group
               From O In EO.DefaultIfEmpty()
               Group Join G In Grades On E.GradeCode Equals G.GradeCode Into EG = Group
               From G In EG.DefaultIfEmpty()
               Select New Employee With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                   .EmployeeShortName = E.EmployeeShortName, .EmployeeShortNameAlternate = E.EmployeeShortNameAlternate,
                   .EmployeeStandardName = E.EmployeeStandardName, .EmployeeStandardNameAlternate = E.EmployeeStandardNameAlternate,
                   .EmployeeFullName = E.EmployeeFullName, .EmployeeFullNameAlternate = E.EmployeeFullNameAlternate,
                   .EmployeeName1 = E.EmployeeName1, .EmployeeName2 = E.EmployeeName2, .EmployeeName3 = E.EmployeeName3, .EmployeeName4 = E.EmployeeName4,
                   .EmployeeNameAlternate1 = E.EmployeeName1Alternate, .EmployeeNameAlternate2 = E.EmployeeName2Alternate,
                   .EmployeeNameAlternate3 = E.EmployeeName3Alternate, .EmployeeNameAlternate4 = E.EmployeeName4Alternate,
                   .EmployeeUnitID = If(E.UnitID, 0), .OccupationCode = E.OccupationCode, .OccupationName = O.OccupationName, .OccupationNameAlternate = O.OccupationNameAlternate,
                   .GradeCode = E.GradeCode, .GradeName = G.GradeName, .GradeNameAlternate = G.GradeNameAlternate,
                   .EmployeeTypeCode = E.EmployeeTypeCode, .EmployeeStateCode = E.EmployeeStateCode, .Archived = E.Archived,
                   .TerminationDate = E.TerminationDate, .StartDate = E.StartDate, .CorporateStartDate = E.CorporateStartDate, .BirthDate = E.BirthDate,
                   .EmployeePhoto = E.EmployeePhoto, .NationalityCode = E.NationalityCode, .TkNumber = E.TKNumber, .TKNumber2 = E.TKNumber2}
    End Function

End Module

End Namespace
