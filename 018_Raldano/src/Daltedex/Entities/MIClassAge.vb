' Holds the employee and employer shares of one MIClass for one AgeLimit and ServiceYears pair, in
' three pairs: plain, DI and OI.
Namespace Daltedex.Entities
Public Class MIClassAge

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property MIClassCode As String
    Public Property AgeLimit As Integer
    Public Property ServiceYears As Integer
    ''' <summary>
    ''' All six shares are Decimal and start at 0.
    ''' </summary>
    Public Property EmployeeShare As Decimal = 0
    Public Property EmployerShare As Decimal = 0
    Public Property DIEmployeeShare As Decimal = 0
    Public Property DIEmployerShare As Decimal = 0
    Public Property OIEmployeeShare As Decimal = 0
    Public Property OIEmployerShare As Decimal = 0

    Overridable Property MIClass As MIClass

End Class
End Namespace
