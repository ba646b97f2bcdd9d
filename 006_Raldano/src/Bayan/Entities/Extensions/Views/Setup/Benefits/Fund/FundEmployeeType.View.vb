' Links a fund to an employee type, with the type's names, for a cluster and property.
Namespace Bayan.Entities.Extensions.Views.Setup.Benefits.Fund
Public Class FundEmployeeType
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property FundCode As String
    Public Property EmployeeTypeCode As String
    Public Property EmployeeTypeName As String
    Public Property EmployeeTypeNameAlternate As String
End Class
End Namespace
