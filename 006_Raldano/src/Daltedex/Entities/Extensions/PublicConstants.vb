Namespace Daltedex.Entities.Extensions
    ''' <summary>
    ''' The codes the attendance monitor (008's TK.Queries) compares with: the transaction types of an
    ''' arrival and of a departure fingerprint (this line's devices write "A" for an attendance record
    ''' begun by an arrival and "L" for one begun by a leave, see TK.SwipeHandling), the work-time period of a
    ''' free-time shift, and the sheet codes of presence and of a day included in a vacation.
    ''' </summary>
    Public NotInheritable Class PublicConstants
        Public Const ArrivalFingerCode As String = "A"
        Public Const DepartureFingerCode As String = "L"
        Public Const FreeTimeCode As String = "F"
        Public Const PresenceStringCode As String = "P"
        Public Const IncludedInVacationStringCode As String = "I"
    End Class
End Namespace
