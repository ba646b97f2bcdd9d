' Describes one administrative unit offered to an employee keyed by cluster, property and number,
' with its parent unit's details and a Selected flag.
Namespace Bayan.Entities.Extensions.Views.Setup.Security.AuthorizedEmployee
Public Class AdminUnit
    Public Property ClusterCode As String
    Public Property EmployeePropertyCode As String
    Public Property EmployeeNumber As String
    Public Property UnitPropertyCode As String
    Public Property UnitID As Integer
    Public Property UnitName As String
    Public Property UnitNameAlternate As String
    Public Property UnitCodeName As String
    Public Property UnitCodeNameAlternate As String
    ''' <summary>
    ''' Nullable so a unit can have no parent ID; nothing here ties this value to the parent name
    ''' fields.
    ''' </summary>
    Public Property ParentUnitID As Nullable(Of Integer)
    Public Property ParentUnitName As String
    Public Property ParentUnitNameAlternate As String
    Public Property UnitCompositeKey As String
    Public Property ParentUnitCompositeKey As String
    Public Property Selected As Boolean
End Class
End Namespace
