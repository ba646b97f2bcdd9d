' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/TimeKeeping/Entities.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.TimeKeeping

    ''' <summary>
    ''' Only DateIn is a non-nullable date; DateOut, TimeIn, TimeOut and the hour values are
    ''' Nullable, so a row can have DateIn with no DateOut, and readers must check HasValue before
    ''' use.
    ''' </summary>
    Public Class AttendanceCard

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property WeekDay As String
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String
        ''' <summary>
        ''' Nullable Decimal keeps "no value" distinct from zero hours, unlike the plain Decimal
        ''' properties elsewhere in these classes.
        ''' </summary>
        Public Property VacationHoursDiff As Nullable(Of Decimal)
        Public Property NoOfHours As Nullable(Of Decimal)
        Public Property DateIn As Date
        Public Property TimeIn As Nullable(Of TimeSpan)
        Public Property DateOut As Nullable(Of Date)
        Public Property TimeOut As Nullable(Of TimeSpan)
        Public Property HourDiff As Nullable(Of Decimal)
        Public Property TKNotes As String
        Public Property TransTypeCode As String

    End Class

    Public Class EmployeeOfficialDocument

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        ''' <summary>
        ''' DocumentTypeCode is an Integer, while the other code properties in these classes are
        ''' strings; ExpiryDate and IssueDate are Nullable, so either can be absent.
        ''' </summary>
        Public Property DocumentTypeCode As Integer
        Public Property DocumentTypeName As String
        Public Property DocumentTypeNameAlternate As String
        Public Property DocumentNumber As String
        Public Property IssuePlace As String
        Public Property ExpiryDate As Nullable(Of Date)
        Public Property IssueDate As Nullable(Of Date)

    End Class
End Namespace
