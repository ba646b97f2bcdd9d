' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Helper.EmployeeTypeNames.vb (the sibling line's report helpers), in the Bayan types.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports Raldano.Bayan.Business.Reports
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core.Framework.Common
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Resources
Namespace Bayan.Business.Reports
''' <summary>
''' Collects report header text from employee-type rows, joining display names with commas; the
''' alternate names are used when DisplayAlternateNames is set.
''' </summary>
Public Module Helper
    ''' <summary>
    ''' Joins the names of the employee types saved for one session of a cluster and property, in
    ''' the order the query returns them; returns Nothing when no row matches.
    ''' </summary>
    Public Function GetEmployeeTypeNamesDependOnConsideration(ByRef DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, SessionID As String, DisplayAlternateNames As Boolean) As String
        Dim EmployeeTypeNames As List(Of String) = (From E In New EmployeeTypesArrayPrst(DataContext).GetAll Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.SessionID = SessionID Select If(DisplayAlternateNames, E.EmployeeType.EmployeeTypeNameAlternate, E.EmployeeType.EmployeeTypeName)).ToList()
        Dim EmployeeTypeName As String = Nothing
        For Each item As String In EmployeeTypeNames
            ' An empty first item leaves the result empty, so the next item starts it afresh; an
            ' empty later item leaves a gap. For example, items "", "A", "B" give "A,B", while
            ' "A", "", "B" give "A,,B".
            If String.IsNullOrEmpty(EmployeeTypeName) Then EmployeeTypeName = item Else EmployeeTypeName &= "," & item
        Next
        Return EmployeeTypeName
    End Function
    ''' <summary>
    ''' Same joined text, but for the employee types assigned to one user in the cluster and
    ''' property. The user rows are filtered first, then matched to employee types on cluster,
    ''' property and type code together.
    ''' </summary>
    Public Function GetAllEmployeeTypeNames(ByRef DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, DisplayAlternateNames As Boolean, UserID As Integer) As String
        Dim Join1 = From UE In New UserEmployeeTypePrst(DataContext).GetAll Where UE.ClusterCode = ClusterCode And UE.PropertyCode = PropertyCode And UE.UserID = UserID
        Dim Join2 = (From E In New EmployeeTypePrst(DataContext).GetAll
                     Join UE In Join1 On E.ClusterCode Equals UE.ClusterCode And E.PropertyCode Equals UE.PropertyCode And E.EmployeeTypeCode Equals UE.EmployeeTypeCode
                     Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode
                     Select If(DisplayAlternateNames, E.EmployeeTypeNameAlternate, E.EmployeeTypeName)).ToList
        Dim EmployeeTypeName As String = Nothing
        For Each item As String In Join2
            If String.IsNullOrEmpty(EmployeeTypeName) Then EmployeeTypeName = item Else EmployeeTypeName &= "," & item
        Next
        ' Nothing when the user has no employee type assigned, because the loop never runs.
        Return EmployeeTypeName
    End Function
End Module
End Namespace
