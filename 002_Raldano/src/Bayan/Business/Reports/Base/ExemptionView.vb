' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ExemptionView.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.Reports
''' <summary>
''' Plain report row; no property validates its value.
''' </summary>
Public Class ExemptionView
    ''' <summary>
    ''' Stored as text, so no month format is enforced.
    ''' </summary>
    Public Property PayMonth As String
    Public Property EmployeeNumber As String
    Public Property FamilyExemptionAmount As Decimal
    Public Property AllowanceExemptionAmount As Decimal
    Public Property TRNExemptionAmount As Decimal
    Public Property NonAllowanceExemptionAmount As Decimal
    ' The R10 report's exemption rows: the employee's key, the TRN allowance's code where the employee
    ' has a benefit exemption on it, and the exemption totals per allowance or deduction.
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property Name As String
    Public Property Type As IEnumerable(Of ExemptionTypeView)
End Class

''' <summary>One exemption total of an R10 row: its allowance or deduction name and whether it is paid in kind.</summary>
Public Class ExemptionTypeView
    Public Property Inkind As Boolean
    Public Property Name As String
    Public Property Total As Decimal
End Class

''' <summary>The allowance codes of the property with their recurring flag (the R10 divisor applies to recurring ones).</summary>
Public Class AllowancesView
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property AllowanceCode As String
    Public Property Recurring As Boolean
    ''' <summary>The exemption's own description, read by the R10 report beside the code.</summary>
    Public Property Description As String
End Class

''' <summary>The income tax exemption types (ExemptionTypeID) the payroll calculation applies.</summary>
Public Enum ExemptionTypeEnum
    Benefit = 1
    Deduction = 2
    Salary = 3
    Personal = 4
    Family = 5
    Special = 6
End Enum
End Namespace
