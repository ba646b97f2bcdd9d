' Holds one allowance of a property as plain data: Boolean flags and nullable Decimal limits read
' by payroll code, plus navigation sets to the entities that refer to it. The Boolean settings
' with initializers all start False except Recurring, which starts True; the nullable limits stay
' Nothing until a value is stored. Collection navigations start as empty HashSets. The in-memory
' properties at the end have no initializer, so SeparateProcessingMonths and FixedProratedValues
' are Nothing on a new instance and must be assigned before their IsEmpty is read.
Imports System.Collections.Generic

Namespace Bayan.Entities
Public Class Allowance
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property AllowanceCode As String
    Public Property AllowanceName As String
    Public Property AllowanceNameAlternate As String
    ''' <summary>
    ''' Stored flag behind the read-only IsInkind below; code that changes it must set Inkind, as
    ''' IsInkind has no setter.
    ''' </summary>
    Public Property Inkind As Boolean = False
    ''' <summary>
    ''' The payslip's in-kind test (PayslipReport.DataSourcesAndOptions.vb), read from Inkind.
    ''' </summary>
    Public ReadOnly Property IsInkind As Boolean
        Get
            Return Inkind
        End Get
    End Property
    ''' <summary>
    ''' The only flag here that starts True, so a new allowance counts as recurring unless it is
    ''' cleared.
    ''' </summary>
    Public Property Recurring As Boolean = True
    Public Property Taxable As Boolean = False
    ''' <summary>
    ''' FixedIncomeTaxPercent beside it is nullable and stays Nothing until set, whatever this flag
    ''' holds.
    ''' </summary>
    Public Property FixedIncomeTax As Boolean = False
    Public Property FixedIncomeTaxPercent As Decimal?
    Public Property PercentOfBasic As Boolean = False
    Public Property IncludeInBOVoucher As Boolean = False
    Public Property AffectsOTCalculation As Boolean = False
    Public Property AffectsVacationPaymentCalculation As Boolean = False
    Public Property AffectsIndemnityCalculation As Boolean = False
    Public Property InterfaceCode As String
    Public Property Daily As Boolean = False
    ''' <summary>
    ''' Nothing here means no cap is stored, which is not the same as an explicit 0.
    ''' </summary>
    Public Property MaximumAmountPerMonth As Decimal?
    Public Property IncludedInSocialSecurity As Boolean = False
    ''' <summary>
    ''' Exemption limits come as amount and percent pairs, each nullable, so either, both or neither
    ''' can be set.
    ''' </summary>
    Public Property MaximumSocialSecurityExemptionAmount As Decimal?
    Public Property MaximumSocialSecurityExemptionPercent As Decimal?
    Public Property IsExemptedFromIncomeTax As Boolean = False
    Public Property MaximumTaxExemptionAmount As Decimal?
    Public Property MaximumTaxExemptionPercent As Decimal?

    ''' <summary>
    ''' Navigation sets start empty on each new allowance, so code can enumerate or add to them
    ''' without a Nothing check until something replaces them.
    ''' </summary>
    Public Overridable Property AllowanceVacationTypes As ICollection(Of AllowanceVacationType) = New HashSet(Of AllowanceVacationType)
    Public Overridable Property EmployeeAllowances As ICollection(Of EmployeeAllowance) = New HashSet(Of EmployeeAllowance)
    Public Overridable Property MonthlyPayrollAllowances As ICollection(Of MonthlyPayrollAllowance) = New HashSet(Of MonthlyPayrollAllowance)
    Public Overridable Property PropertyAllowances As ICollection(Of PropertyAllowance) = New HashSet(Of PropertyAllowance)
    Public Overridable Property VacationTypes_PaymentAllowanceCode As ICollection(Of VacationType) = New HashSet(Of VacationType)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property EmployeeMovementAllowances As ICollection(Of EmployeeMovementAllowance) = New HashSet(Of EmployeeMovementAllowance)
    Public Overridable Property IncomeTaxFamilyExemptions As ICollection(Of IncomeTaxFamilyExemption) = New HashSet(Of IncomeTaxFamilyExemption)

    Public Overridable Property BOAllowanceMappings As ICollection(Of BOAllowanceMapping) = New HashSet(Of BOAllowanceMapping)

    Public Overridable Property SystemCollectionAllowances As ICollection(Of SystemCollectionAllowance) = New HashSet(Of SystemCollectionAllowance)

    Public Overridable Property PropertySignificantAllowances As ICollection(Of PropertySignificantAllowance) = New HashSet(Of PropertySignificantAllowance)

    Public Overridable Property SocialSecurityExemptions As ICollection(Of SocialSecurityExemption) = New HashSet(Of SocialSecurityExemption)

    Public Overridable Property AllowancesArrays As ICollection(Of AllowancesArray) = New HashSet(Of AllowancesArray)

    ''' <summary>
    ''' Like the sets above, starts as an empty HashSet; adding the same object twice leaves a
    ''' single entry.
    ''' </summary>
    Public Overridable Property BOVoucherDetails As ICollection(Of BOVoucherDetail) = New HashSet(Of BOVoucherDetail)

    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.FutureAllowancesAndDeductions.vb.
    Public Property FamilyAllowance As Boolean
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.FutureAllowancesAndDeductions.vb.
    Public Property BasicSalaryReplacement As Boolean
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.FutureAllowancesAndDeductions.vb.
    Public Property BasicSalaryReplacementAllowance As Nullable(Of Integer)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb.
    Public Property SeparatelyPaid As Boolean
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.IncomeTaxExemptions.vb.
    Public Property TaxRuleNumber As Nullable(Of Integer)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.FutureAllowancesAndDeductions.vb.
    Public Property ActiveRecurring As Boolean
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb; no store table holds it (kept in memory, not mapped).
    Public Property SeparateProcessingMonths As AllowanceMonthList(Of SeparateProcessingMonth)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb; no store table holds it (kept in memory, not mapped).
    Public Property FixedProratedValues As AllowanceMonthList(Of FixedProratedValue)
End Class
End Namespace
