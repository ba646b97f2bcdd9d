' Each function queries employee type data through a persistence class built on the given context,
' filters it to one cluster and property, picks either the regular or the alternate name for each
' row, and joins the names into one comma-separated string. Both functions use the same joining
' loop.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports Raldano.Daltedex.Business.Reports
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Business.TR
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Core.Framework.Common
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Resources
Namespace Daltedex.Business.Reports
Public Module Helper
    ''' <summary>
    ''' Reads names from the session-scoped employee type selections, keeping only rows whose
    ''' cluster, property and session all match.
    ''' </summary>
    Public Function GetEmployeeTypeNamesDependOnConsideration(ByRef DataContext As DaltedexEntities, ClusterCode As String, PropertyCode As String, SessionID As String, DisplayAlternateNames As Boolean) As String
        Dim EmployeeTypeNames As List(Of String) = (From E In New EmployeeTypesArrayPrst(DataContext).GetAll Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.SessionID = SessionID Select If(DisplayAlternateNames, E.EmployeeType.EmployeeTypeNameAlternate, E.EmployeeType.EmployeeTypeName)).ToList()
        Dim EmployeeTypeName As String = Nothing
        For Each item As String In EmployeeTypeNames
            ' Concatenation restarts while the result is still empty, so an empty first name is
            ' dropped: for example, "", "B", "C" gives "B,C". With no rows, the function returns
            ' Nothing rather than an empty string.
            If String.IsNullOrEmpty(EmployeeTypeName) Then EmployeeTypeName = item Else EmployeeTypeName &= "," & item
        Next
        Return EmployeeTypeName
    End Function
    Public Function GetAllEmployeeTypeNames(ByRef DataContext As DaltedexEntities, ClusterCode As String, PropertyCode As String, DisplayAlternateNames As Boolean, UserID As Integer) As String
        Dim Join1 = From UE In New UserEmployeeTypePrst(DataContext).GetAll Where UE.ClusterCode = ClusterCode And UE.PropertyCode = PropertyCode And UE.UserID = UserID
        ' The inner join keeps only employee types assigned to the user, and a type linked to that
        ' user more than once appears once per link.
        Dim Join2 = (From E In New EmployeeTypePrst(DataContext).GetAll
                     Join UE In Join1 On E.ClusterCode Equals UE.ClusterCode And E.PropertyCode Equals UE.PropertyCode And E.EmployeeTypeCode Equals UE.EmployeeTypeCode
                     Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode
                     Select If(DisplayAlternateNames, E.EmployeeTypeNameAlternate, E.EmployeeTypeName)).ToList
        Dim EmployeeTypeName As String = Nothing
        For Each item As String In Join2
            If String.IsNullOrEmpty(EmployeeTypeName) Then EmployeeTypeName = item Else EmployeeTypeName &= "," & item
        Next
        Return EmployeeTypeName
    End Function
End Module
End Namespace
