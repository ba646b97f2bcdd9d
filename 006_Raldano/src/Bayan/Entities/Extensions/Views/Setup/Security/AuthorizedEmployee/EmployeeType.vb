' Describes one employee type offered to an employee, with three salary permission flags and a
' Selected flag; PropertyCode only mirrors EmployeeTypePropertyCode.
Namespace Bayan.Entities.Extensions.Views.Setup.Security.AuthorizedEmployee
Public Class EmployeeType
    Public Property ClusterCode As String
    Public Property EmployeePropertyCode As String
    Public Property EmployeeNumber As String
    Public Property EmployeeTypePropertyCode As String
    Public Property EmployeeTypeCode As String
    Public Property EmployeeTypeName As String
    Public Property EmployeeTypeNameAlternate As String
    ''' <summary>
    ''' Each salary flag is set on its own; the class does not make add or modify imply view.
    ''' </summary>
    Public Property CanViewSalaries As Boolean
    Public Property CanModifySalaries As Boolean
    Public Property CanAddSalaries As Boolean
    Public Property Selected As Boolean
    ''' <summary>
    ''' The employee type's property under the name the accrual payments sheet filters by.
    ''' </summary>
    Public ReadOnly Property PropertyCode As String
        Get
            ' It has no setter or storage, so it always follows the current
            ' EmployeeTypePropertyCode.
            Return EmployeeTypePropertyCode
        End Get
    End Property
End Class
End Namespace
