' Extends EmployeeView with a vacation type code and symbol, an attendance type, a day name, and
' decimal type, opening-balance and added-balance values.
Option Strict On
Imports Raldano.Core
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports
Public Class VacationATView
    Inherits EmployeeView

    Public Property VacationTypeCode As String
    Public Property VacationSymbol As String
    Public Property Type As Decimal
    Public Property AttendanceType As String
    Public Property dayname As String
    Public Property OpenBalance As Decimal
    Public Property AddBalance As Decimal


End Class
End Namespace
