' Allowance setup views. MainDetails carries the general flags and limits, while OvertimeDetails,
' IndemnityDetails and IncomeTaxDetails each repeat the same identifying fields (ClusterCode,
' PropertyCode, AllowanceCode and both names) and add only the fields for one concern. The classes
' share no base type or state, so a value moved between them must be copied property by property.
Imports System.Xml.Serialization
Imports Raldano.Core
Namespace Bayan.Entities.Extensions.Views.Setup.Benefits.Allowance

    Public Class MainDetails
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property AllowanceCode As String
        Public Property AllowanceName As String
        Public Property AllowanceNameAlternate As String
        Public Property Inkind As Boolean
        Public Property Recurring As Boolean
        Public Property PercentOfBasic As Boolean
        Public Property IncludedInBOVoucher As Boolean
        Public Property AffectsVacationPaymentCalculation As Boolean
        Public Property AffectsIndemnityCalculation As Boolean
        Public Property AffectsOvertimeCalculation As Boolean
        Public Property InterfaceCode As String
        Public Property Daily As Boolean
        ''' <summary>
        ''' Nullable, so Nothing stays distinct from a cap of zero.
        ''' </summary>
        Public Property MaximumAmountPerMonth As Nullable(Of Decimal)
    End Class

    Public Class OvertimeDetails
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property AllowanceCode As String
        Public Property AllowanceName As String
        Public Property AllowanceNameAlternate As String
        ''' <summary>
        ''' Same name and Boolean type as the MainDetails flag, so the two can be matched by name.
        ''' </summary>
        Public Property AffectsOvertimeCalculation As Boolean
    End Class

    Public Class IndemnityDetails
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property AllowanceCode As String
        Public Property AllowanceName As String
        Public Property AllowanceNameAlternate As String
        Public Property AffectsIndemnityCalculation As Boolean
    End Class

    Public Class IncomeTaxDetails
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property AllowanceCode As String
        Public Property AllowanceName As String
        Public Property AllowanceNameAlternate As String
        ''' <summary>
        ''' These tax settings are the only fields here that MainDetails lacks.
        ''' </summary>
        Public Property Taxable As Boolean

        Public Property FixedIncomeTax As Boolean

        Public Property FixedIncomeTaxPercent As Nullable(Of Decimal)

        Public Property IsExemptedFromIncomeTax As Boolean

        ''' <summary>
        ''' The amount cap and the percent cap are separate nullable Decimals, and nothing in this
        ''' class ties either one to IsExemptedFromIncomeTax.
        ''' </summary>
        Public Property MaximumTaxExemptionAmount As Nullable(Of Decimal)
        Public Property MaximumTaxExemptionPercent As Nullable(Of Decimal)

    End Class


End Namespace
