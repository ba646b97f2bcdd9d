' Flat view row that finds an employee by cluster, property and employee number, with full, short
' and standard names, their alternate forms, and the unit.
Namespace Bayan.Entities.Extensions.AnonymousTypes
    Public Class IndemnityPreviousUnpaidDaysView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EmployeeFullName As String
        Public Property EmployeeShortName As String
        Public Property EmployeeStandardName As String
        Public Property EmployeeFullNameAlternate As String
        Public Property EmployeeShortNameAlternate As String
        Public Property EmployeeStandardNameAlternate As String
        ''' <summary>
        ''' Nullable, so a row can carry no unit ID at all.
        ''' </summary>
        Public Property UnitID As Integer?
        Public Property UnitName As String
        Public Property UnitNameAlternate As String
    End Class
End Namespace
