' Defines one numbered break within a shift, carrying the shift's ClusterCode, PropertyCode and
' ShiftCode.
Namespace Bayan.Entities
Public Class TKShiftBreak
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property ShiftCode As String
    Public Property BreakNumber As Integer
    Public Property BreakName As String
    Public Property BreakNameAlternate As String
    Public Property StartTime As Date
    Public Property EndTime As Date
    ''' <summary>
    ''' Paid is nullable but starts False, so a new break reads unpaid rather than Nothing.
    ''' </summary>
    Public Property Paid As Nullable(Of Boolean) = False
    Public Property BreakHours As Nullable(Of Decimal)

    Public Overridable Property TKShift As TKShift

End Class
End Namespace
