Namespace Daltedex.Business.TK

    ''' <summary>
    ''' What the attendance monitor operations of TK.Queries.vb read on the service:
    ''' the data helper over the service's context, the calendar the times are
    ''' expected in, and the time conversions.
    ''' </summary>
    Partial Public Class TK

        Private _ContextManager As ContextManager

        ''' <summary>The monitor's data (employees, units, daily sheets, shifts, records) over this service's context.</summary>
        Private ReadOnly Property ContextManager As ContextManager
            Get
                If _ContextManager Is Nothing Then _ContextManager = New ContextManager(DataContext)
                Return _ContextManager
            End Get
        End Property

        ''' <summary>
        ''' The calendar the monitor's expected times are given in, numbered as the calendar types are
        ''' (1 Gregorian, 2 Hijri, 3 Um Al-Qura): with 2 the expected arrival and leave are the first
        ''' arrival's own times, otherwise the shift's times on the day. Gregorian unless set.
        ''' </summary>
        Public Property HijriYear As Integer = 1

        ''' <summary>A time of day written as text ("08:30", "8:30:15"), as Reports.StaticReports reads it.</summary>
        Private Shared Function CTimeSpan(Value As String) As TimeSpan
            Return Reports.StaticReports.CTimeSpan(Value)
        End Function

        ''' <summary>The time of day of a stored time (a shift's start or end).</summary>
        Private Shared Function CTimeSpan(Value As Date) As TimeSpan
            Return Value.TimeOfDay
        End Function

        ''' <summary>A number of hours (a shift's hours per day) as a TimeSpan.</summary>
        Private Shared Function CTimeSpan(Hours As Decimal) As TimeSpan
            Return TimeSpan.FromHours(CDbl(Hours))
        End Function

    End Class

End Namespace
