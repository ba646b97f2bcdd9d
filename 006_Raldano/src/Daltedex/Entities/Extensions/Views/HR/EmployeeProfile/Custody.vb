' An item held by an employee; by inheriting BasicDetails each row also carries the employee's
' names and card number. TurnInDate may be Nothing.
Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
    Public Class Custody
        Inherits BasicDetails
        Property ItemCode() As String
        Property ItemName() As String
        Property ItemNameAlternate() As String
        Property CustodyDate() As Date
        Property Notes() As String
        Property TurnInDate() As System.Nullable(Of Date)
        Property Lost() As Boolean
    End Class
End Namespace
