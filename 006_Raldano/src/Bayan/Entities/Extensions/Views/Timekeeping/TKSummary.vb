' Plain string holder for one TK record summary, with its status, notes and record type.
Namespace Bayan.Entities.Extensions.Views.Timekeeping

    Public Class TKSummary
        Public Property TKRecordString As String
        Public Property Status As String
        Public Property Notes As String
        Public Property RecType As String
    End Class

End Namespace
