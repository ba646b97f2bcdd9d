' Plain data holders for a workflow request listing: the request view carries its type, state,
' dates and requester names, and holds a list of short employee views, each repeating its own
' cluster and property codes. Neither class has logic, so callers must fill every property.
Namespace Daltedex.Entities.Extensions.Views.Workflow
    Public Class PipelineRequestView
        Public Property ClusterCode() As String
        Public Property PropertyCode() As String
        Public Property RequestID() As Integer
        Public Property RequestTypeID() As Integer
        ''' <summary>
        ''' Non-nullable, so an unset date reads as Date.MinValue rather than Nothing.
        ''' </summary>
        Public Property RequestDate() As Date
        Public Property RequestedByNumber() As String
        Public Property RequestTypeName() As String
        Public Property RequestTypeNameAlternate() As String
        ''' <summary>
        ''' Not initialised, so it is Nothing until a list is assigned; adding to it before then
        ''' throws a NullReferenceException.
        ''' </summary>
        Public Property Employees() As List(Of EmployeeShortViewForPipeLineRequest)
        Public Property ActionDate() As Date
        Public Property RequestStateCode() As String
        Public Property RequestStateName() As String
        Public Property RequestStateNameAlternate() As String
        Public Property RequestedByShortName() As String
        Public Property RequestedByStandardName() As String
        Public Property RequestedByFullName() As String
        Public Property RequestedByShortNameAlternate() As String
        Public Property RequestedByStandardNameAlternate() As String
        Public Property RequestedByFullNameAlternate() As String
    End Class

    Public Class EmployeeShortViewForPipeLineRequest
        Public Property ClusterCode() As String
        Public Property PropertyCode() As String
        Public Property EmployeeNumber() As String
        Public Property EmployeeShortName() As String
        Public Property EmployeeStandardName() As String
        Public Property EmployeeFullName() As String
        Public Property EmployeeShortNameAlternate() As String
        Public Property EmployeeStandardNameAlternate() As String
        Public Property EmployeeFullNameAlternate() As String
        ''' <summary>
        ''' These two are nullable, unlike the request's dates, so an employee entry can leave them
        ''' unset.
        ''' </summary>
        Public Property CreatedOn As Nullable(Of Date)
        Public Property SignatureNumber As Nullable(Of Integer)
    End Class
End Namespace
