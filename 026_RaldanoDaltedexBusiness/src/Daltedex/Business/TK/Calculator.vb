Namespace Daltedex.Business.TK

    ''' <summary>
    ''' The attendance sums the monitor (TK.Queries) asks for.
    ''' </summary>
    Public NotInheritable Class Calculator

        ''' <summary>
        ''' How late a fingerprint taken on RecordDate at RecordTime is against the expected arrival:
        ''' the time between the two, zero when the fingerprint is not after it.
        ''' </summary>
        Public Shared Function EmployeeAttendanceLatency(RecordDate As Date, RecordTime As TimeSpan, ExpectedArrival As Date) As TimeSpan
            Dim Latency As TimeSpan = RecordDate.Date.Add(RecordTime) - ExpectedArrival
            Return If(Latency > TimeSpan.Zero, Latency, TimeSpan.Zero)
        End Function

    End Class

End Namespace
