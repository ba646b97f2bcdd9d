Namespace Bayan.Business.TK
    ''' <summary>
    ''' One clock-in and clock-out record for an employee, as the attendance interfaces build it before
    ''' it is written as a TKRecord.
    ''' </summary>
    Public Class TKRecords
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property TKNumber As String
        Public Property StartDate As Date
        Public Property EndDate As Nullable(Of Date)
        Public Property StartDeviceNumber As String
        Public Property EndDeviceNumber As String
        Public Property RecordType As String
        Public Property TransTypeCode As String
        Public Property VacationTypeCode As String
        Public Property AutoClosed As Boolean
        Public Property Closed As Boolean
        Public Property ChangeType As String

        ''' <summary>
        ''' The record's in or out code is kept in RecordType (GetTkNewRecord sets it from the in or
        ''' out code that matched); the leave look-ups read it under these names.
        ''' </summary>
        ''' <summary>
        ''' TransTypeCode under the name the attendance posting (TK.InterfaceValidation) reads it by.
        ''' </summary>
        Public ReadOnly Property TransactionType As String
            Get
                Return TransTypeCode
            End Get
        End Property

        Public ReadOnly Property InRecordCode As String
            Get
                Return RecordType
            End Get
        End Property

        Public ReadOnly Property OutRecordCode As String
            Get
                Return RecordType
            End Get
        End Property
        ''' <summary>Two records are the same punch: same employee, TK number, start, record and transaction type.</summary>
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
