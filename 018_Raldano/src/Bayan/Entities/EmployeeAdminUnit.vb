' Assigns an employee to an admin unit. The employee and the unit each carry their own property
' code, so the unit's property can differ from the employee's.
Namespace Bayan.Entities
Public Class EmployeeAdminUnit
    Public Property ClusterCode As String
    Public Property EmployeePropertyCode As String
    Public Property EmployeeNumber As String
    Public Property UnitPropertyCode As String
    ''' <summary>
    ''' UnitID is a plain Int32 here, so every row names a unit, unlike the nullable UnitID in the
    ''' mapping rules.
    ''' </summary>
    Public Property UnitID As Int32
    Public Overridable Property AdminUnit As AdminUnit
    Public Overridable Property Employee As Employee
End Class
End Namespace
