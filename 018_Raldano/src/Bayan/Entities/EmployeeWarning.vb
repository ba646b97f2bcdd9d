' Records a warning given to an employee, identified by WarningID, with type and reason codes, an
' optional document as bytes with its type string, a description and an optional WFRequest link.
Namespace Bayan.Entities
Public Class EmployeeWarning
    Public Property ClusterCode As String
    Public Property WarningID As Integer
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property WarningDate As Date
    Public Property WarningTypeCode As String
    Public Property WarningReasonCode As String
    Public Property WarningDocument As Byte()
    Public Property WarningDocumentType As String
    Public Property WarningDescription As String
    Public Property WFRequestID As Nullable(Of Long)
    ''' <summary>
    ''' RequestedByPropertyCode and RequestedByNumber select a second Employee, RequestedBy,
    ''' separate from the warned Employee, so one row carries two employee references.
    ''' </summary>
    Public Property RequestedByPropertyCode As String
    Public Property RequestedByNumber As String

    Public Overridable Property Employee As Employee
    Public Overridable Property RequestedBy As Employee
    Public Overridable Property WarningReason As WarningReason
    Public Overridable Property WarningType As WarningType
    Public Overridable Property WFRequest As WFRequest
End Class
End Namespace
