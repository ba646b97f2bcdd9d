' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/TimeKeeping/AttendanceCard.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.TimeKeeping

    ''' <summary>
    ''' Attendance row that stores date and time separately for coming in and going out; DateIn is a
    ''' plain DateTime while DateOut, TimeIn, TimeOut and the hour values are nullable, so the types
    ''' allow a row with no exit recorded.
    ''' </summary>
    Public Class AttendanceCard
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property WeekDay As String
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String
        Public Property VacationHoursDiff As Decimal?
        Public Property NoOfHours As Decimal?
        Public Property DateIn As DateTime
        Public Property TimeIn As TimeSpan?
        Public Property DateOut As DateTime?
        Public Property TimeOut As TimeSpan?
        Public Property HourDiff As Decimal?
        Public Property TKNotes As String
        Public Property TransTypeCode As String
    End Class

End Namespace
