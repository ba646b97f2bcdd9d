' Holds one TK record for an employee as plain properties: scope codes, start and end times with
' their device numbers, type codes, a change type and two closing flags.
Namespace Bayan.Entities.Extensions.Views.Timekeeping
    Public Class TKRecordView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property TKNumber As String
        Public Property StartDate As Date
        ''' <summary>
        ''' May be Nothing, while StartDate always holds a value.
        ''' </summary>
        Public Property EndDate As Date?
        Public Property StartDeviceNumber As String
        Public Property EndDeviceNumber As String
        Public Property RecordType As String
        Public Property TransTypeCode As String
        Public Property VacationTypeCode As String
        Public Property AutoClosed As Boolean
        Public Property Closed As Boolean
        Public Property ChangeType As String

    End Class
End Namespace
