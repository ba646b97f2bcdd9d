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
End Class
End Namespace
