' Defines two audit log records for reports: a flat one and a richer one that also carries
' collections of detail and history rows. The flat record copies itself with a shallow memberwise
' copy, and its typed Clone only casts that result. The richer record's typed Clone builds a new
' flat record from its scalar fields and leaves out both collections. Its ICloneable
' implementation copies the richer object itself, so the two clone routes on it return different
' types.
Imports Raldano.Base
Imports Raldano.Core

Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.PR.Views
Imports Raldano.Daltedex.Business.ST

Namespace Daltedex.Business.Reports.ReportViews
    Public Class AduitLogView
        Implements ICloneable

        Public Property LogID As Integer
        Public Property LoginName As String
        Public Property LogTime As DateTime?
        Public Property TableName As String
        Public Property FieldName As String
        Public Property FieldOldValue As String
        Public Property FieldNewValue As String
        Public Property ActionTypeCode As String
        Public Property Description As String
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property ActionTypeName As String
        Public Property EmployeeNumber As String
        Public Property EmployeeName As String
        Public Property ComputerName As String
        Public Property LoginEmployeeNumber As String
        Public Property LoginEmployeeName As String

        ''' <summary>
        ''' The cast always succeeds because MemberwiseClone keeps the runtime type of Me. Every
        ''' field is an Integer, a String or a nullable DateTime, so the shallow copy shares no
        ''' mutable state with the source.
        ''' </summary>
        Public Function Clone() As AduitLogView
            Return CType(ObjectClone(), AduitLogView)
        End Function

        Public Function ObjectClone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone()
        End Function
    End Class
End Namespace

Namespace Daltedex.Business.Reports.ReportViews
    Public Class IQerableAduitLogView
        Implements ICloneable

        Public Property LogID As Integer
        Public Property LoginName As String
        Public Property LogTime As DateTime?
        Public Property TableName As String
        Public Property FieldName As String
        Public Property FieldOldValue As String
        Public Property FieldNewValue As String
        Public Property ActionTypeCode As String
        Public Property Description As String
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property ActionTypeName As String
        Public Property EmployeeNumber As String
        Public Property EmployeeName As String
        Public Property ComputerName As String
        ''' <summary>
        ''' The detail and history collections exist only on this richer record and are dropped when
        ''' Clone projects it to the flat view.
        ''' </summary>
        Public Property AuditLogDetails As ICollection(Of AuditLogDetail)
        Public Property AuditLogDetailsHistory As ICollection(Of AuditLogDetailsHistory)
        Public Property LoginEmployeeNumber As String
        Public Property LoginEmployeeName As String

        ''' <summary>
        ''' Each scalar property is copied by name. A property added to both classes must also be
        ''' listed here, or the flat copy will silently lack it.
        ''' </summary>
        Public Function Clone() As AduitLogView
            Return New AduitLogView With {
                .LogID = LogID,
                .LoginName = LoginName,
                .LogTime = LogTime,
                .TableName = TableName,
                .FieldName = FieldName,
                .FieldOldValue = FieldOldValue,
                .FieldNewValue = FieldNewValue,
                .ActionTypeCode = ActionTypeCode,
                .Description = Description,
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .ActionTypeName = ActionTypeName,
                .EmployeeNumber = EmployeeNumber,
                .EmployeeName = EmployeeName,
                .ComputerName = ComputerName,
                .LoginEmployeeNumber = LoginEmployeeNumber,
                .LoginEmployeeName = LoginEmployeeName
            }
        End Function

        ''' <summary>
        ''' Unlike Clone, this returns an IQerableAduitLogView. It is a shallow copy, so the copy
        ''' and the source share the same AuditLogDetails and AuditLogDetailsHistory instances, and
        ''' an item added through either one shows up in both.
        ''' </summary>
        Public Function ObjectClone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone()
        End Function
    End Class
End Namespace
