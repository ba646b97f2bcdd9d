' Holds the shares of one MIClass for one dependant code, AgeLimit and ServiceYears, using the
' same six Decimal share fields as MIClassAge, each starting at 0. DependantType is the navigation
' property of DependantCode.
Namespace Daltedex.Entities
Public Class MIClassDependant

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property MIClassCode As String
    Public Property DependantCode As String

    Public Property AgeLimit As Integer
    Public Property ServiceYears As Integer
    Public Property EmployeeShare As Decimal = 0
    Public Property EmployerShare As Decimal = 0
    Public Property DIEmployeeShare As Decimal = 0
    Public Property DIEmployerShare As Decimal = 0
    Public Property OIEmployeeShare As Decimal = 0
    Public Property OIEmployerShare As Decimal = 0

    Overridable Property MIClass As MIClass
    Overridable Property DependantType As DependantType

End Class
End Namespace
