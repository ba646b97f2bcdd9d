' Holds a property's income tax switches and rounding setting, and passes through two bonus salary
' settings from the related Property. All the flags start False, so a new setup has income tax off
' until UseIncomeTax is set.
Namespace Bayan.Entities
Public Class IncomeTaxSetup

    Public Property ClusterCode As String

    Public Property PropertyCode As String

#Region " Flags "

    Public Property UseIncomeTax As Boolean = False

    Public Property ExemptionsBasedOnPaidDays As Boolean = False

    Public Property SplitDependantExemptionBetweenSpouses As Boolean = False

    Public Property UseIncrementalCalculation As Boolean = False

#End Region

#Region " Calculation Settings "

    ''' <summary>
    ''' TaxRoundingDecimals has no initializer, so it starts at 0.
    ''' </summary>
    Public Property TaxRoundingDecimals As Integer

#End Region

    Public Overridable Property [Property] As [Property]

    ''' <summary>
    ''' The property's bonus salary settings, read on the income tax setup by the tax calculation.
    ''' </summary>
    Public ReadOnly Property UseBonuSalary As Boolean
        Get
            ' AndAlso stops at the first Nothing, so the result is False and no error is raised
            ' when [Property] or its BonusSalarySetup is Nothing.
            Return [Property] IsNot Nothing AndAlso [Property].BonusSalarySetup IsNot Nothing AndAlso [Property].BonusSalarySetup.UseBonuSalary
        End Get
    End Property
    Public ReadOnly Property DeductBonusSalaryIncomeTaxonMonthlyBasis As Boolean
        Get
            ' Uses the same guard as UseBonuSalary, so a setup without a loaded Property reads
            ' False here too.
            Return [Property] IsNot Nothing AndAlso [Property].BonusSalarySetup IsNot Nothing AndAlso [Property].BonusSalarySetup.DeductBonusSalaryIncomeTaxonMonthlyBasis
        End Get
    End Property
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.IncomeTaxExemptions.vb.
    Public Property Rule1409IncludedAllowanceRuleNumber As Nullable(Of Integer)
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.IncomeTaxExemptions.vb.
    Public Property Rule1409IncludedDeductionRuleNumber As Nullable(Of Integer)
End Class
End Namespace
