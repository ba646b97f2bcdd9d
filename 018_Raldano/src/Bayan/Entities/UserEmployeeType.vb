' Gives a user, within a cluster and property, access to one employee type, with flags for
' viewing, changing and adding salaries.
Namespace Bayan.Entities
Public Class UserEmployeeType
    Public Property ClusterCode As String
    Public Property UserID As Integer
    Public Property PropertyCode As String
    Public Property EmployeeTypeCode As String
    ''' <summary>
    ''' Both nullable salary flags start as False rather than Nothing on a new instance, though a
    ''' stored value may still be Nothing.
    ''' </summary>
    Public Property CanViewSalaries As System.Nullable(Of Boolean) = False
    Public Property CanModifySalaries As System.Nullable(Of Boolean) = False
    Public Property CanAddSalaries As Boolean = False

    Public Overridable Property EmployeeType As EmployeeType
    Public Overridable Property UserProperty As UserProperty
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.Employees.vb.
    Public Property HasViewRight As Boolean = True
End Class
End Namespace
