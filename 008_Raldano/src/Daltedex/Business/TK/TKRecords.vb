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

        ''' <summary>
        ''' Two records are the same punch when they are of the same employee and card, start at the
        ''' same time and have the same record and transaction type (CheckIfDuplicateRecord, TK.BuildInInterfaces).
        ''' </summary>
        Public Shared Operator =(ByVal Left As TKRecords, ByVal Right As TKRecords) As Boolean
            If Left Is Nothing OrElse Right Is Nothing Then Return Left Is Right
            Return Left.ClusterCode = Right.ClusterCode AndAlso Left.PropertyCode = Right.PropertyCode AndAlso
                   Left.EmployeeNumber = Right.EmployeeNumber AndAlso Left.TKNumber = Right.TKNumber AndAlso
                   Left.StartDate = Right.StartDate AndAlso Left.RecordType = Right.RecordType AndAlso
                   Left.TransTypeCode = Right.TransTypeCode
        End Operator

        Public Shared Operator <>(ByVal Left As TKRecords, ByVal Right As TKRecords) As Boolean
            Return Not Left = Right
        End Operator
    End Class
End Namespace
