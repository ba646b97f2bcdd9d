Imports System.IO
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

''' <summary>
''' A new SQLite database file for each test on the SQLite stand-in (stubs/SQLite, named in
''' App.config), and the few rows the services read: a property, its open payroll month and one
''' employee.
''' </summary>
Friend Module TestData

    Public Const Cluster As String = "C1"
    Public Const PropertyCode As String = "P1"
    Public Const EmployeeNumber As String = "000001"

    Function NewConnectionString() As String
        Dim DataFile As String = Path.Combine(Path.GetTempPath(), "raldano-dbiz-" & Guid.NewGuid().ToString("N") & ".db")
        Return "metadata=res://*/DaltedexModel.csdl|res://*/DaltedexModel.ssdl|res://*/DaltedexModel.msl;" &
               "provider=System.Data.SQLite.EF6;provider connection string='data source=" & DataFile & "'"
    End Function

    ''' <summary>The property P1 of cluster C1, its open month 01/2024 and employee 000001.</summary>
    Sub SeedPropertyAndEmployee(ConnStr As String)
        Using Cxt As New DaltedexEntities(ConnStr)
            Cxt.Set(Of [Property])().Add(New [Property] With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PropertyName = "Main"})
            Cxt.Set(Of PayrollMonth)().Add(New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "01/2024",
                                                                   .FirstDate = #1/1/2024#, .LastDate = #1/31/2024#, .StartDate = #1/1/2024#, .EndDate = #1/31/2024#,
                                                                   .MonthCalendarDays = 31, .MonthPayrollDays = 30, .MonthVacationDays = 31})
            Cxt.Set(Of Employee)().Add(New Employee With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber,
                                                          .EmployeeStateCode = "C", .GenderCode = "M", .CurrencyCode = "USD",
                                                          .StartDate = #1/1/2020#, .BirthDate = #1/1/1990#, .CurrentBasicSalary = 1000D})
            Cxt.SaveChanges()
        End Using
    End Sub

    ''' <summary>Stores the given rows in one save.</summary>
    Sub Add(ConnStr As String, ParamArray Rows As Object())
        Using Cxt As New DaltedexEntities(ConnStr)
            For Each Row In Rows
                Cxt.Set(Row.GetType()).Add(Row)
            Next
            Cxt.SaveChanges()
        End Using
    End Sub

    ''' <summary>The stored rows of one entity type, read through a fresh context.</summary>
    Function Stored(Of T As Class)(ConnStr As String) As List(Of T)
        Using Cxt As New DaltedexEntities(ConnStr)
            Return Cxt.Set(Of T)().ToList()
        End Using
    End Function

End Module
