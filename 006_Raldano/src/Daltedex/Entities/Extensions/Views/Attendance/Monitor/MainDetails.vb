' Shared row shape of the check-in monitor views, adding to SummarizedMainDetails an ID, check-in
' and check-out times and devices in two names, a leave name and a closed flag.
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Daltedex.Entities.Extensions.Views.Attendance.Monitor
Public Class MainDetails
    Inherits SummarizedMainDetails


    Public Property ID As Integer
    Public Property CheckInDate As Date?
    Public Property CheckInDeviceNumber As Nullable(Of Integer)
    Public Property CheckInDeviceName As String
    Public Property CheckInDeviceNameAlternate As String
    Public Property CheckOutDate As Date?
    Public Property CheckOutDeviceNumber As Nullable(Of Integer)
    Public Property CheckOutDeviceName As String
    Public Property CheckOutDeviceNameAlternate As String
    Public Property LeaveName As String
    Public Property LeaveNameAlternate As String

    ''' <summary>
    ''' Zero unless both times are set, because the Get then ends without a Return; e.g. in at 08:00
    ''' and out at 16:30 gives 8:30.
    ''' </summary>
    Public ReadOnly Property HoursCount As TimeSpan
        Get
            If CheckInDate IsNot Nothing AndAlso CheckOutDate IsNot Nothing Then
                Return CheckOutDate - CheckInDate
            End If
        End Get
    End Property

    Public Property Closed As Boolean

End Class
End Namespace
