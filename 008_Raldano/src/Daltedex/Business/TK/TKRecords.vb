Namespace Daltedex.Business.TK
    ''' <summary>
    ''' One clock-in and clock-out record for an employee.
    ''' </summary>
    Public Class TKRecords
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property TKNumber As String
        Public Property StartDate As Date
        ''' <summary>
        ''' Nullable, so a record can exist with no end date set.
        ''' </summary>
        Public Property EndDate As Nullable(Of Date)
        Public Property StartDeviceNumber As String
        Public Property EndDeviceNumber As String
        Public Property RecordType As String
        Public Property TransTypeCode As String
        Public Property VacationTypeCode As String
        ''' <summary>
        ''' AutoClosed and Closed are kept as separate flags.
        ''' </summary>
        Public Property AutoClosed As Boolean
        Public Property Closed As Boolean
        Public Property ChangeType As String
    End Class
End Namespace
