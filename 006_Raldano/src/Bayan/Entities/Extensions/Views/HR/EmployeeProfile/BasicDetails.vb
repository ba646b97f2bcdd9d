' Flattens an Entities.Employee into a view that holds its cluster, property and employee-number
' key and its short, standard and full names with their alternates. The constructor copies each
' value once, and the shared Create factory only delegates to it, so later reassignments on the
' Employee do not reach this object.
Namespace Bayan.Entities.Extensions.Views.HR.EmployeeProfile
    Public Class BasicDetails
        ''' <summary>
        ''' Leaves every property Nothing. It is needed because Custody inherits this class without
        ''' declaring a constructor, and declaring the Employee overload removes the implicit
        ''' parameterless one.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' The employee's key and the three forms of its name, each with its alternate.
        ''' </summary>
        Public Sub New(Employee As Entities.Employee)
            ' No null check is made, so a Nothing Employee raises NullReferenceException here.
            ClusterCode = Employee.ClusterCode
            PropertyCode = Employee.PropertyCode
            EmployeeNumber = Employee.EmployeeNumber
            EmployeeShortName = Employee.EmployeeShortName
            EmployeeStandardName = Employee.EmployeeStandardName
            EmployeeFullName = Employee.EmployeeFullName
            EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate
            EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate
            EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate
        End Sub

        Property ClusterCode() As String
        Property PropertyCode() As String
        Property EmployeeNumber() As String
        Property EmployeeShortName() As String
        Property EmployeeStandardName() As String
        Property EmployeeFullName() As String
        Property EmployeeShortNameAlternate() As String
        Property EmployeeStandardNameAlternate() As String
        Property EmployeeFullNameAlternate() As String
        ''' <summary>
        ''' The basic details of an employee.
        ''' </summary>
        Public Shared Function Create(Employee As Entities.Employee) As BasicDetails
            Return New BasicDetails(Employee)
        End Function
    End Class
End Namespace
