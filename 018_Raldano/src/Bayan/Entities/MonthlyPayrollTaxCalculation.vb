' One record of an employee's monthly income tax calculation: description, record type, taxable
' income, exemption amount and tax percent. It may also tie the record to an allowance, a ForMonth
' and an income tax exemption type.
Imports System.ComponentModel.DataAnnotations

Namespace Bayan.Entities
Public Class MonthlyPayrollTaxCalculation

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property PayMonth As String

    Public Property EmployeeNumber As String

    ''' <summary>
    ''' Keeps apart the several calculation records of one employee and pay month.
    ''' </summary>
    Public Property RecordNumber As Integer

    Public Property RecordDescription As String

    Public Property ExemptionAmount As Nullable(Of Decimal)

    Public Property TaxableIncome As Nullable(Of Decimal)

    Public Property RecordType As String

    Public Property TaxPercent As Nullable(Of Decimal)

    Public Property AllowanceCode As String

    Public Property ForMonth As String

    ''' <summary>
    ''' Nothing when the record has no exemption type attached.
    ''' </summary>
    Public Property ExemptionTypeID As Nullable(Of Integer)

    Public Overridable Property MonthlyPayroll As MonthlyPayroll

    Public Overridable Property PayrollMonth As PayrollMonth

    Public Overridable Property IncomeTaxExemptionType As IncomeTaxExemptionType

End Class
End Namespace
