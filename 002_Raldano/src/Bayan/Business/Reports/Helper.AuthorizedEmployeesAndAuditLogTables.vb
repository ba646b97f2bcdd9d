' Turns per-session selection rows stored in the database into plain lists of codes for reports.
' Both functions read through persistence classes built on the caller's BayanEntities context,
' filter the rows by cluster code and session ID, and materialize the result with ToList. The
' employee list also requires each selected number to match an employee record with a property
' assignment under the same keys.
Imports System.Data.Entity
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Resources
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Business.HR
Namespace Bayan.Business.Reports
Partial Public Module Helper
#Region "General Functions"
    Public Function GetAutharizedEmployeesArray(ByRef DataContext As Raldano.Bayan.EntityFramework.BayanEntities, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As List(Of String)

        Dim EmployeePersistence As New EmployeePrst(DataContext)
        Dim EmployeesArrayPersistence As New EmployeesArrayPrst(DataContext)

        Dim EmployeesArray = EmployeesArrayPersistence.GetAll()
        Dim Employees = EmployeePersistence.GetAll()

        Dim Query1 As IQueryable(Of String)

        ' The three-key join drops session rows whose number has no employee in that cluster and
        ' property, and the Any test then drops employees with no EmployeeProperties entry for
        ' those same keys.
        Query1 = From E In EmployeesArray _
                 Join EM In Employees _
                 On E.ClusterCode Equals EM.ClusterCode _
                 And E.PropertyCode Equals EM.PropertyCode _
                 And E.EmployeeNumber Equals EM.EmployeeNumber _
                 Where E.ClusterCode = ClusterCode _
                       AndAlso _
                       E.PropertyCode = PropertyCode _
                       AndAlso _
                       E.SessionID = SessionID _
                       And _
                       EM.EmployeeProperties.Any(Function(x) x.ClusterCode = E.ClusterCode _
                                                             And _
                                                             x.PropertyCode = E.PropertyCode _
                                                             And _
                                                             x.EmployeeNumber = E.EmployeeNumber) _
                 Select E.EmployeeNumber


        ' No Distinct is applied, so repeated session rows for one employee return that number
        ' repeatedly.
        Dim Result As List(Of String) = Query1.ToList()

        Return Result
    End Function

    Public Function GetAuditLogTablesArray(ByRef DataContext As Raldano.Bayan.EntityFramework.BayanEntities, ByVal ClusterCode As String, ByVal SessionID As String) As List(Of String)

        Dim AuditLogTablesArrayPersistence As New AuditLogTablesArrayPrst(DataContext)

        Dim AuditLogTablesArray = AuditLogTablesArrayPersistence.GetAll()

        ' Property code is not filtered here, so table names chosen for every property in the
        ' cluster under this session are returned. If no row matches, the list is empty.
        Dim Result As List(Of String) = AuditLogTablesArray.Where(Function(AuditLogTable) AuditLogTable.ClusterCode = ClusterCode AndAlso _
                                                                         AuditLogTable.SessionID = SessionID).Select(Function(AuditLogTable) AuditLogTable.TableName).ToList()
        Return Result
    End Function
#End Region
End Module
End Namespace
