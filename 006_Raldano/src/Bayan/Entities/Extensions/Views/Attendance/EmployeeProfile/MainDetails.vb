' Extends the HR basic employee details with a start date, a birth date, and gender and marital
' state codes.
Namespace Bayan.Entities.Extensions.Views.Attendance.EmployeeProfile
Public Class MainDetails
    Inherits HR.EmployeeProfile.BasicDetails

    Public Property StartDate As Date
    Public Property BirthDate As Date
    Public Property GenderCode As String
    Public Property MaritalStateCode As String
End Class
End Namespace
