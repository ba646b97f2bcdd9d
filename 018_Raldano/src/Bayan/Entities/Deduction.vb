' Defines a deduction type for a cluster and property: its code and names, and five Boolean rules
' for recurrence, percent of basic, working days, social security and income tax. It also links to
' the many rows that use it, from employee and monthly payroll deductions to BO mappings, funds
' and voucher details. Four properties after the region add basic salary replacement, a tax rule
' number and active recurrence.
Namespace Bayan.Entities
Public Class Deduction
#Region "Columns Mapping"
    Public Property ClusterCode As String
    Public Property PropertyCode As String

    Public Property DeductionCode As String
    Public Property DeductionName As String
    Public Property DeductionNameAlternate As String

    ''' <summary>
    ''' All five flags default to False on a new instance, so each rule is off until set.
    ''' </summary>
    Public Property Recurring As Boolean = False
    Public Property PercentOfBasic As Boolean = False
    Public Property NotAffectedbyWorkingDays As Boolean = False

    Public Property ExemptedFromSocialSecurity As Boolean = False
    Public Property IsExemptedFromIncomeTax As Boolean = False

    ''' <summary>
    ''' The collections start as empty HashSets, so related rows can be added to a new deduction
    ''' without a Nothing check.
    ''' </summary>
    Public Overridable Property EmployeeDeductions As ICollection(Of EmployeeDeduction) = New HashSet(Of EmployeeDeduction)
    Public Overridable Property MonthlyPayrollDeductions As ICollection(Of MonthlyPayrollDeduction) = New HashSet(Of MonthlyPayrollDeduction)
    Public Overridable Property PropertyDeductions As ICollection(Of PropertyDeduction) = New HashSet(Of PropertyDeduction)
    Public Overridable Property VacationTypes As ICollection(Of VacationType) = New HashSet(Of VacationType)

    'Back bone property
    Public Overridable Property [Property] As [Property]

    Public Overridable Property DiscrepancyRules As ICollection(Of DiscrepancyRule) = New HashSet(Of DiscrepancyRule)

    Public Overridable Property LoanTypes As ICollection(Of LoanType) = New HashSet(Of LoanType)

    ''' <summary>
    ''' BODeductionMappings is the reverse side of BODeductionMapping.Deduction.
    ''' </summary>
    Public Overridable Property BODeductionMappings As ICollection(Of BODeductionMapping) = New HashSet(Of BODeductionMapping)

    Public Overridable Property SystemCollectionDeductions As ICollection(Of SystemCollectionDeduction) = New HashSet(Of SystemCollectionDeduction)

    Public Overridable Property PropertySignificantDeductions As ICollection(Of PropertySignificantDeduction) = New HashSet(Of PropertySignificantDeduction)

    Public Overridable Property Funds As ICollection(Of Fund) = New HashSet(Of Fund)

    Public Overridable Property DeductionsArrays As ICollection(Of DeductionsArray) = New HashSet(Of DeductionsArray)

    Public Overridable Property BOVoucherDetails As ICollection(Of BOVoucherDetail) = New HashSet(Of BOVoucherDetail)

#End Region
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.FutureAllowancesAndDeductions.vb.
    Public Property BasicSalaryReplacement As Boolean
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.IncomeTaxExemptions.vb.
    Public Property TaxRuleNumber As Nullable(Of Integer)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.FutureAllowancesAndDeductions.vb.
    Public Property ActiveRecurring As Boolean
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.FutureAllowancesAndDeductions.vb.
    Public Property BasicSalaryReplacementAllowance As Nullable(Of Integer)
End Class
End Namespace
