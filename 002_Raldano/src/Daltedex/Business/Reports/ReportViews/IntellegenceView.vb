' Holds one report row with an employee's identity, origin, birth and start details, built on the
' security view.
Namespace Daltedex.Business.Reports.ReportViews
Public Class IntellegenceView
    Inherits SecurityView

    Public Property EmployeeNumber As String
    Public Property NationalNumber As String
    Public Property OriginTown As String
    Public Property BirthPlace As String
    Public Property BirthDate As Date
    Public Property StartDate As Date
    ''' <summary>
    ''' Nullable, so a row may have no permit date.
    ''' </summary>
    Public Property SecurityPermitDate As Date?
End Class
End Namespace
