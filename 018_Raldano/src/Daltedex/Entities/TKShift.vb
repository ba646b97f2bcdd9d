' Holds one shift of a property in a cluster: its codes and names, up to two off days, start and
' end times, hour figures, and the breaks, daily sheets, admin units and employees tied to it.
Namespace Daltedex.Entities
Public Class TKShift
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property ShiftCode As String
    Public Property ShiftName As String
    Public Property ShiftNameAlternate As String
    Public Property Offday1 As Nullable(Of Integer)
    Public Property Offday2 As Nullable(Of Integer)
    Public Property StartTime As Date
    Public Property EndTime As Date
    ''' <summary>
    ''' Nullable, so it can be left unset, whereas WorkingHours and OTRateHours default to 0.
    ''' </summary>
    Public Property ShiftHours As Nullable(Of Decimal)
    Public Property WorkingHours As Decimal
    Public Property OTRateHours As Decimal

    ''' <summary>
    ''' Each collection starts as an empty HashSet, so a new shift can be enumerated or added to
    ''' without a null check.
    ''' </summary>
    Public Overridable Property AdminUnits As ICollection(Of AdminUnit) = New HashSet(Of AdminUnit)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property TKDailySheets As ICollection(Of TKDailySheet) = New HashSet(Of TKDailySheet)
    Public Overridable Property TKShiftBreaks As ICollection(Of TKShiftBreak) = New HashSet(Of TKShiftBreak)
    Public Overridable Property Employees As ICollection(Of Employee) = New HashSet(Of Employee)

    ' Read or written by 008_Raldano/src/Daltedex/Business/TK/TK.Queries.vb.
    Public Property WorkTimePeriodCode As String
    ''' <summary>
    ''' WorkingHours under the name TK.Queries reads.
    ''' </summary>
    Public ReadOnly Property HoursPerDay As Decimal
        Get
            ' There is no setter, so change WorkingHours instead; for example, WorkingHours 8.5
            ' reads back as 8.5.
            Return WorkingHours
        End Get
    End Property
End Class
End Namespace
