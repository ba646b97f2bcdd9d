' Holds scouter setup values for one cluster and property as plain settable properties, with no
' logic of their own.
Namespace Bayan.Entities.Extensions.Views.Setup.Scouter
Public Class ScouterSetup
    Public Property CluterCode As String
    Public Property PropertyCode As String
    Public Property AdjustStartTimeToShiftStartTime As Boolean
    Public Property ShowEmployeePicturesGenderCode As String
    ''' <summary>
    ''' Nullable, so an unset value stays distinct from zero.
    ''' </summary>
    Public Property DoubleSwipeInterval As Nullable(Of Integer)
    Public Property AttendanceMaximumHours As Nullable(Of Integer)
End Class
End Namespace
