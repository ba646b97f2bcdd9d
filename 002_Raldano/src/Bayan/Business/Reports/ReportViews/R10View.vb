' Carries one row of data for the R10 report as plain properties: property and cluster
' identifiers, company and contact details, Decimal totals and exemptions, and employee fields.
' The class has no logic of its own.
Namespace Bayan.Business.Reports.ReportViews
''' <summary>
''' Unlike the other report views here, this class does not inherit AdminUnitThreeLevelView, so it
''' has no inherited administrative-unit fields.
''' </summary>
Public Class R10View

    Property ClusterCode As String
    Property PropertyCode As String
    Property PayMonth As String
    Property TotalMonth As Integer

    Property PropertyName As String
    Property PropertyAlternateName As String
    Property PropertyIncomeTaxNumber As String
    Property PropertyPhone As String
    Property PropertyPOBox As String

    Property SSCompanyName As String
    Property SSLiasionName As String
    Property City As String

    Property RecordType As String
    ''' <summary>
    ''' Each total is a non-nullable Decimal, so any total that is never set reads as zero.
    ''' </summary>
    Property TotalBasicSalary As Decimal
    Property TotalAllowances As Decimal
    Property TotalInkindAllowances As Decimal
    Property TotalIncomeTax As Decimal
    Property TotalSocialServicesTax As Decimal
    Property TotalNonAllowanceExemption As Decimal
    Property TotalAllowanceExemption As Decimal
    Property FamilyExemption As Decimal
    Property TransportationExemption As Decimal


    Property EmployeeNumber As String
    Property EmployeeName As String
    Property EmployeeTypeCode As String
    ''' <summary>
    ''' This is a Boolean, so it reads as False when not set.
    ''' </summary>
    Property BoardMember As Boolean

    ''' <summary>
    ''' This is an Integer, whereas the budget discrepancy view carries its currency formatting as
    ''' strings.
    ''' </summary>
    Property LocalCurrencyDecimal As Integer

End Class
End Namespace
