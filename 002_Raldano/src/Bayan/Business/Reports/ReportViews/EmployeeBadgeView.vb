' Extends EmployeeView with the property name, logo and photo bytes, and two number strings for a
' badge.
Namespace Bayan.Business.Reports.ReportViews
Public Class EmployeeBadgeView
    Inherits EmployeeView

    Public Property PropertyName As String
    Public Property PropertyLogo As Byte()
    Public Property EmployeePhoto As Byte()
    Public Property TKNumber As String
    Public Property TKNumber2 As String


End Class
End Namespace
