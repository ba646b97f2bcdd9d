' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CustomReportViews/HR/EmployeeBase.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.CustomReportViews.HR
    ''' <summary>
    ''' Holds the identity fields shared by HR report rows: cluster, property and employee number,
    ''' plus three name forms, each with an Alternate twin. Report code in this project picks the
    ''' Alternate member when DisplayAlternateNames is set, as VacationTypeName does.
    ''' </summary>
    Public Class EmployeeBase

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EmployeeShortName As String
        Public Property EmployeeStandardName As String
        Public Property EmployeeFullName As String
        Public Property EmployeeShortNameAlternate As String
        Public Property EmployeeStandardNameAlternate As String
        Public Property EmployeeFullNameAlternate As String

    End Class

    ''' <summary>
    ''' Adds the employee's place in a three-level unit hierarchy and the coded lookups (grade,
    ''' occupation, currency, type and state), each as a code, name and Alternate name, along with
    ''' dates and salaries.
    ''' </summary>
    Public Class EmployeeBasicDetails
        Inherits EmployeeBase

        Public Property Level1UnitCode As String
        Public Property Level1UnitName As String
        Public Property Level1UnitNameAlternate As String
        ''' <summary>
        ''' RecordOrder is nullable at every level, so a unit without an order value leaves it
        ''' empty.
        ''' </summary>
        Public Property Level1UnitRecordOrder As System.Nullable(Of Integer)
        Public Property Level2UnitCode As String
        Public Property Level2UnitName As String
        Public Property Level2UnitNameAlternate As String
        Public Property Level2UnitRecordOrder As System.Nullable(Of Integer)
        Public Property Level3UnitCode As String
        Public Property Level3UnitName As String
        Public Property Level3UnitNameAlternate As String
        Public Property Level3UnitRecordOrder As System.Nullable(Of Integer)

        Public Property EmployeeUnitID As Integer
        Public Property EmployeeUnitCode As String
        Public Property EmployeeUnitName As String
        Public Property EmployeeUnitNameAlternate As String
        Public Property EmployeeUnitRecordOrder As System.Nullable(Of Integer)
        ''' <summary>
        ''' Nullable, so a unit with no parent leaves this empty.
        ''' </summary>
        Public Property ParentUnitID As System.Nullable(Of Integer)


        Public Property GradeCode As String
        Public Property GradeName As String
        Public Property GradeNameAlternate As String

        Public Property OccupationCode As String
        Public Property OccupationName As String
        Public Property OccupationNameAlternate As String

        Public Property CurrencyCode As String
        Public Property CurrencyName As String
        Public Property CurrencyNameAlternate As String

        Public Property EmployeeTypeCode As String
        Public Property EmployeeTypeName As String
        Public Property EmployeeTypeNameAlternate As String

        Public Property EmployeeStateCode As String
        Public Property EmployeeStateName As String
        Public Property EmployeeStateNameAlternate As String

        Public Property Archived As Boolean
        ''' <summary>
        ''' Nullable while StartDate is not, so an employee without a termination date has Nothing
        ''' here.
        ''' </summary>
        Public Property TerminationDate As Date?
        Public Property StartDate As Date
        Public Property StartBasicSalary As System.Nullable(Of Decimal)
        Public Property CurrentBasicSalary As System.Nullable(Of Decimal)

        ''' <summary>
        ''' Carried with the row next to the salary figures; nothing in this class clears the
        ''' salaries when the flag is false.
        ''' </summary>
        Public Property CanViewSalaries As Boolean

    End Class

End Namespace
