' Plain data holder linking a user to an employee type within a property, with salary permission
' flags and a Selected flag.
Imports System.Security.Cryptography

Namespace Bayan.Entities.Extensions.Views.Setup.Security
Public Class UserEmployeeType
    Public Property ClusterCode As String
    Public Property UserID As Integer
    Public Property PropertyCode As String
    Public Property EmployeeTypeCode As String
    Public Property EmployeeTypeName As String
    Public Property EmployeeTypeNameAlternate As String
    ''' <summary>
    ''' These three are independent flags; nothing here makes modify or add imply view.
    ''' </summary>
    Public Property CanViewSalaries As Boolean
    Public Property CanModifySalaries As Boolean
    Public Property CanAddSalaries As Boolean
    Public Property Selected As Boolean

End Class
End Namespace
