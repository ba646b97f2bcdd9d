' A flat employee row for the security report. It holds codes for cluster, property, language,
' occupation and nationality beside their names, plus the employee's number, full name, mother's
' name, permit number, address and home phone.
Namespace Daltedex.Business.Reports.ReportViews
Public Class SecurityView

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property AlternateLanguageCode As String
    Public Property OccupationCode As String
    Public Property NationalityCode As String

    Public Property PropertyName As String

    Public Property EmployeeNumber As String
    Public Property EmployeeFullName As String
    Public Property OccupationName As String
    Public Property MotherName As String
    Public Property NationalityName As String
    Public Property SecurityPermitNumber As String
    Public Property Addrees As String
    Public Property HomePhone As String

End Class
End Namespace
