' Describes a grade within a property and exposes every table that refers to it: payrolls,
' allowances, deductions, vacation entitlements and extras, request rules, occupations,
' collections and the BO mapping tables. The scalar settings cover overtime eligibility and
' method, a level, points and interface codes, several of them Nullable so a grade can leave them
' unset.
Imports System
Imports System.Collections.Generic

Namespace Bayan.Entities
Public Class Grade
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property GradeCode As String
    Public Property GradeName As String
    Public Property GradeNameAlternate As String
    Public Property InterfaceCode As String
    ''' <summary>
    ''' SCPoints is Nullable, so a grade may have no points value at all, which is not the same as
    ''' zero.
    ''' </summary>
    Public Property SCPoints As Nullable(Of Decimal)
    Public Property LevelCode As String
    ''' <summary>
    ''' A Nullable Boolean holds three states, True, False and Nothing, so code reading it must
    ''' handle the unset case on its own.
    ''' </summary>
    Public Property EligibleForOvertime As Nullable(Of Boolean)
    ''' <summary>
    ''' OvertimeCompensationMethodID selects the OvertimeCompensationMethod reference further down,
    ''' and both can be absent.
    ''' </summary>
    Public Property OvertimeCompensationMethodID As Nullable(Of Integer)
    Public Property BOTCodeValue As String

    Public Overridable Property MonthlyPayrolls As ICollection(Of MonthlyPayroll) = New HashSet(Of MonthlyPayroll)
    Public Overridable Property PropertyAllowances As ICollection(Of PropertyAllowance) = New HashSet(Of PropertyAllowance)
    Public Overridable Property PropertyDeductions As ICollection(Of PropertyDeduction) = New HashSet(Of PropertyDeduction)
    Public Overridable Property VacationEntitlements As ICollection(Of VacationEntitlement) = New HashSet(Of VacationEntitlement)
    Public Overridable Property WFRequestTypeRules As ICollection(Of WFRequestTypeRule) = New HashSet(Of WFRequestTypeRule)
    ''' <summary>
    ''' GradeLevel is the reference that goes with LevelCode.
    ''' </summary>
    Public Overridable Property GradeLevel As GradeLevel
    Public Overridable Property [Property] As [Property]
    Public Overridable Property OccupationGrades As ICollection(Of OccupationGrade) = New HashSet(Of OccupationGrade)
    Public Overridable Property SystemCollectionGrades As ICollection(Of SystemCollectionGrade) = New HashSet(Of SystemCollectionGrade)
    ''' <summary>
    ''' WFRequesterRules and WFRequesterRules1 have the same element type but are two separate
    ''' relationships, so merging them would mix rules that point at this grade in different roles.
    ''' </summary>
    Public Overridable Property WFRequesterRules As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)
    Public Overridable Property WFRequesterRules1 As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)
    Public Overridable Property BOAllowanceMappings As ICollection(Of BOAllowanceMapping) = New HashSet(Of BOAllowanceMapping)
    Public Overridable Property BODeductionMappings As ICollection(Of BODeductionMapping) = New HashSet(Of BODeductionMapping)
    Public Overridable Property BODueSalaryMappings As ICollection(Of BODueSalaryMapping) = New HashSet(Of BODueSalaryMapping)
    Public Overridable Property BOIndemnityMappings As ICollection(Of BOIndemnityMapping) = New HashSet(Of BOIndemnityMapping)
    Public Overridable Property BOStatisticMappings As ICollection(Of BOStatisticMapping) = New HashSet(Of BOStatisticMapping)
    Public Overridable Property BOTicketMappings As ICollection(Of BOTicketMapping) = New HashSet(Of BOTicketMapping)
    Public Overridable Property BOVacationTypeMappings As ICollection(Of BOVacationTypeMapping) = New HashSet(Of BOVacationTypeMapping)
    Public Overridable Property OvertimeCompensationMethod As OvertimeCompensationMethod
    ''' <summary>
    ''' An EmployeeMovementGrade row points at a grade twice, once as the new grade and once as the
    ''' old one, so each Grade keeps one collection per role.
    ''' </summary>
    Public Overridable Property EmployeeMovementGrades_NewGradeCode As ICollection(Of EmployeeMovementGrade) = New HashSet(Of EmployeeMovementGrade)
    Public Overridable Property EmployeeMovementGrades_OldGradeCode As ICollection(Of EmployeeMovementGrade) = New HashSet(Of EmployeeMovementGrade)
    Public Overridable Property VacationEntitlementsExtras As ICollection(Of VacationEntitlementsExtra) = New HashSet(Of VacationEntitlementsExtra)

End Class
End Namespace
