' Describes one employee type within a property: its name in two forms, its payment duration, its
' BOTCodeValue and whether employee numbers are segmented. It is the hub many other records point
' at, from employees and payrolls to allowances, deductions, vacation entitlements, request rules,
' tax slices, exemptions and mapping tables, each exposed as a collection. Employee movements
' reference it twice, once as the old type and once as the new, so it keeps two separate movement
' collections.
Namespace Daltedex.Entities
Public Class EmployeeType

    ''' <summary>
    ''' Sets every collection to an empty HashSet so a new type can be filled before it is saved
    ''' without null checks; a collection added later needs its own line here or it starts as
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        ' Segmented numbering is off unless set; False is also the Boolean default, so this line
        ' only makes it explicit.
        UseSegmentedEmployeeNumbering = False
        Employees = New HashSet(Of Employee)()
        FundEmployeeTypes = New HashSet(Of FundEmployeeType)()
        MonthlyPayrolls = New HashSet(Of MonthlyPayroll)()
        PropertyAllowances = New HashSet(Of PropertyAllowance)()
        PropertyDeductions = New HashSet(Of PropertyDeduction)()
        VacationEntitlements = New HashSet(Of VacationEntitlement)()
        WFRequestTypeRules = New HashSet(Of WFRequestTypeRule)()
        WFRequesterRules = New HashSet(Of WFRequesterRule)()
        EmployeeTypesArrays = New HashSet(Of EmployeeTypesArray)()
        SystemCollectionEmployeeTypes = New HashSet(Of SystemCollectionEmployeeType)()
        UserEmployeeTypes = New HashSet(Of UserEmployeeType)()
        IncomeTaxExemptionEmployeeTypes = New HashSet(Of IncomeTaxExemptionEmployeeType)()
        IncomeTaxSlices = New HashSet(Of IncomeTaxSlice)()
        BOAllowanceMappings = New HashSet(Of BOAllowanceMapping)()
        BODeductionMappings = New HashSet(Of BODeductionMapping)()
        BODueSalaryMappings = New HashSet(Of BODueSalaryMapping)()
        BOIndemnityMappings = New HashSet(Of BOIndemnityMapping)()
        BOStatisticMappings = New HashSet(Of BOStatisticMapping)()
        BOTicketMappings = New HashSet(Of BOTicketMapping)()
        BOVacationTypeMappings = New HashSet(Of BOVacationTypeMapping)()
        ' The two movement sets stay apart: one for movements where this is the new type, one for
        ' movements where it is the old type.
        EmployeeMovementEmployeeTypes_NewEmployeeTypeCode = New HashSet(Of EmployeeMovementEmployeeType)()
        EmployeeMovementEmployeeTypes_OldEmployeeTypeCode = New HashSet(Of EmployeeMovementEmployeeType)()
        VacationEntitlementsExtras = New HashSet(Of VacationEntitlementsExtra)()
        EmployeeEmployeeTypes = New HashSet(Of EmployeeEmployeeType)()
    End Sub

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeTypeCode As String
    Public Property EmployeeTypeName As String
    Public Property EmployeeTypeNameAlternate As String
    Public Property UseSegmentedEmployeeNumbering As Boolean
    ''' <summary>
    ''' PaymentDurationCode is the stored value; PaymentDuration is the object it navigates to.
    ''' </summary>
    Public Property PaymentDurationCode As String
    Public Property BOTCodeValue As String

    ''' <summary>
    ''' Collection navigations are Overridable so Entity Framework can substitute lazy-loading
    ''' proxies for them.
    ''' </summary>
    Public Overridable Property Employees As ICollection(Of Employee)

    Public Overridable Property FundEmployeeTypes As ICollection(Of FundEmployeeType)
    Public Overridable Property MonthlyPayrolls As ICollection(Of MonthlyPayroll)
    Public Overridable Property PropertyAllowances As ICollection(Of PropertyAllowance)
    Public Overridable Property PropertyDeductions As ICollection(Of PropertyDeduction)
    Public Overridable Property VacationEntitlements As ICollection(Of VacationEntitlement)
    Public Overridable Property WFRequestTypeRules As ICollection(Of WFRequestTypeRule)
    ''' <summary>
    ''' The name is bracketed because Property is a Visual Basic keyword.
    ''' </summary>
    Public Overridable Property [Property] As [Property]

    Public Overridable Property WFRequesterRules As ICollection(Of WFRequesterRule)
    Public Overridable Property EmployeeTypesArrays As ICollection(Of EmployeeTypesArray)
    Public Overridable Property SystemCollectionEmployeeTypes As ICollection(Of SystemCollectionEmployeeType)

    Public Overridable Property UserEmployeeTypes As ICollection(Of UserEmployeeType)

    Public Overridable Property IncomeTaxExemptionEmployeeTypes As ICollection(Of IncomeTaxExemptionEmployeeType)

    Public Overridable Property IncomeTaxSlices As ICollection(Of IncomeTaxSlice)

    ''' <summary>
    ''' The BO mapping sets are split by kind: allowance, deduction, due salary, indemnity,
    ''' statistic, ticket and vacation type.
    ''' </summary>
    Public Overridable Property BOAllowanceMappings As ICollection(Of BOAllowanceMapping)
    Public Overridable Property BODeductionMappings As ICollection(Of BODeductionMapping)
    Public Overridable Property BODueSalaryMappings As ICollection(Of BODueSalaryMapping)
    Public Overridable Property BOIndemnityMappings As ICollection(Of BOIndemnityMapping)
    Public Overridable Property BOStatisticMappings As ICollection(Of BOStatisticMapping)
    Public Overridable Property BOTicketMappings As ICollection(Of BOTicketMapping)


    Public Overridable Property BOVacationTypeMappings As ICollection(Of BOVacationTypeMapping)

    Public Overridable Property PaymentDuration As PaymentDuration

    Public Overridable Property EmployeeMovementEmployeeTypes_NewEmployeeTypeCode As ICollection(Of EmployeeMovementEmployeeType)

    Public Overridable Property EmployeeMovementEmployeeTypes_OldEmployeeTypeCode As ICollection(Of EmployeeMovementEmployeeType)

    Public Overridable Property VacationEntitlementsExtras As ICollection(Of VacationEntitlementsExtra)

    ''' <summary>
    ''' Links employees to this type together with their rights to view, modify and add salaries.
    ''' </summary>
    Public Overridable Property EmployeeEmployeeTypes As ICollection(Of EmployeeEmployeeType)

End Class
End Namespace
