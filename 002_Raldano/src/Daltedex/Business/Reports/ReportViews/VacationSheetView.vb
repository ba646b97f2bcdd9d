' An employee row for the vacation sheet with one TKDate. It also holds the day as text with its
' name, the status, vacation type, transaction and attendance types, a vacation symbol, nullable
' approved hours and a decimal Type.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Business.HR.ListViews

Namespace Daltedex.Business.Reports.ReportViews


    Public Class VacationSheetView
        Inherits EmployeeView

        Public Property EmployeeStatusCode As String
        Public Property VacationTypeCode As String
        Public Property TKDate As Date
        Public Property TransactionType As String
        Public Property AttendanceType As String
        Public Property VacationSymbol As String
        Public Property ApprovedHours As Decimal?
        Public Property TKDay As String
        Public Property dayname As String
        Public Property Type As Decimal
    End Class

End Namespace
