' Describes a country in a cluster with its names, nationality names and local currency code. It
' links the country to its currency and interface code, and to the many rows that refer to it,
' from employees and nationalities to property allowances, deductions, institutes, degrees and
' social security share rules.
Namespace Bayan.Entities
Public Class Country

    Public Property ClusterCode As String

    Public Property CountryCode As String

    Public Property CountryName As String

    Public Property CountryNameAlternate As String

    Public Property NationalityName As String

    Public Property NationalityNameAlternate As String

    ''' <summary>
    ''' LocalCurrencyCode is the column behind the Currency reference below.
    ''' </summary>
    Public Property LocalCurrencyCode As String

    Public Overridable Property Cluster As Cluster

    Public Overridable Property Currency As Currency

    ''' <summary>
    ''' A single CountryInterfaceCode reference; that class points back through its own Country
    ''' property.
    ''' </summary>
    Public Overridable Property CountryInterfaceCode As CountryInterfaceCode

    Public Overridable Property EmployeeNationalities_NationalityCode As ICollection(Of EmployeeNationality) = New HashSet(Of EmployeeNationality)

    Public Overridable Property Employees_NationalityCode As ICollection(Of Employee) = New HashSet(Of Employee)

    ''' <summary>
    ''' Each collection starts as an empty HashSet, so a new country can take related rows at once
    ''' without a Nothing check.
    ''' </summary>
    Public Overridable Property Properties As ICollection(Of [Property]) = New HashSet(Of [Property])

    Public Overridable Property PropertyAllowances As ICollection(Of PropertyAllowance) = New HashSet(Of PropertyAllowance)

    Public Overridable Property PropertyDeductions As ICollection(Of PropertyDeduction) = New HashSet(Of PropertyDeduction)

    Public Overridable Property TRInstitutes As ICollection(Of TRInstitute) = New HashSet(Of TRInstitute)

    Public Overridable Property EmployeeDegrees As ICollection(Of EmployeeDegree) = New HashSet(Of EmployeeDegree)

    Public Overridable Property SSShareRules As ICollection(Of SSShareRule) = New HashSet(Of SSShareRule)
End Class
End Namespace
