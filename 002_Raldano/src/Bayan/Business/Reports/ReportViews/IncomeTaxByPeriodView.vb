' Holds one income tax report row as plain properties: employee, record type, detail, amount and
' pay month, added to the inherited administrative-unit fields.
Namespace Bayan.Business.Reports.ReportViews
Public Class IncomeTaxByPeriodView
    Inherits AdminUnitThreeLevelView

    Property EmployeeNumber As String
    Property EmployeeName As String
    Property RecordTypeCode As String
    Property RecordTypeName As String
    Property DetailCode As String
    Property DetailName As String
    ''' <summary>
    ''' This is not nullable, so an unset amount reads as zero.
    ''' </summary>
    Property Amount As Decimal
    Property PayMonth As String

End Class
End Namespace
