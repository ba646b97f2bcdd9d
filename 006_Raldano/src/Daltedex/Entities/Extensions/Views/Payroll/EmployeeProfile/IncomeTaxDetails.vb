' Gathers an employee's income tax settings on top of BasicDetails, together with lists of
' dependants, of allowances with tax exemption and of special exemptions.
Namespace Daltedex.Entities.Extensions.Views.Payroll.EmployeeProfile

    Public Class IncomeTaxDetails
        Inherits Views.HR.EmployeeProfile.BasicDetails

        ''' <summary>
        ''' These flags and the amount are public fields, not properties, so tools that read only
        ''' properties, such as data binding, do not see them.
        ''' </summary>
        Public DeductIncomeTax As Boolean
        Public ReturnIncomeTax As Boolean
        Public FixedIncomeTax As Boolean
        Public FixedIncomeTaxAmount As Decimal
        Public Student As Boolean
        Public DependantsIncomeDetailsView As List(Of DependantIncomeTaxDetails)
        Public Property AllowancesIncomeDetailsView As List(Of AllowanceIncomeTaxDetails)

        Public Property SpecialExemptionsView As List(Of SpecialExemption)


    End Class

End Namespace
