' Records a suspension of an employee from StartDate to an optional EndDate, together with the
' prepayments tied to it.
Namespace Daltedex.Entities
Public Class EmployeeSuspension

    ''' <summary>
    ''' Creates the prepayment collection empty, so it is never Nothing on a new suspension.
    ''' </summary>
    Public Sub New()
        Me.EmployeePrepayments = New HashSet(Of EmployeePrepayment)()
    End Sub

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property SuspensionID As Integer
    Public Property EmployeeNumber As String
    Public Property StartDate As Date
    Public Property EndDate As Nullable(Of Date)

    Public Overridable Property EmployeePrepayments As ICollection(Of EmployeePrepayment)

    Public Overridable Property Employee As Employee


End Class
End Namespace
