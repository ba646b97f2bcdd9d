Imports System.IO
Imports Xunit
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Daltedex.EntityFramework
Imports B = Raldano.Bayan.Entities
Imports D = Raldano.Daltedex.Entities

''' <summary>
''' Each test writes with one context and reads with a second context on the same file, so the
''' values checked come from the database and not from objects the first context still tracks.
''' </summary>
Public Class ContextTests

    ' A connection string in the form PROJECT.md gives, on a database file that doesn't exist yet.
    Private Shared Function NewDatabase(model As String) As String
        ' The "N" format gives 32 hex digits with no dashes, so each call names a different file.
        ' This function only builds the name and creates no file.
        Dim file As String = Path.Combine(Path.GetTempPath(), "ef-" & Guid.NewGuid().ToString("N") & ".db")
        Return "metadata=res://*/" & model & ".csdl|res://*/" & model & ".ssdl|res://*/" & model & ".msl;" &
               "provider=System.Data.SQLite.EF6;provider connection string='data source=" & file & "'"
    End Function

    <Fact>
    Public Sub Bayan_employee_with_property_and_cluster_round_trips()
        Dim conn As String = NewDatabase("BayanModel")

        Using ctx As New BayanEntities(conn)
            ctx.Clusters.Add(New B.Cluster With {.ClusterCode = "C1", .ClusterName = "Cluster one"})
            ' The property names P1/000001 as its head, which is the employee added next, and this
            ' links the property to that employee.
            ctx.Properties.Add(New B.Property With {.ClusterCode = "C1", .PropertyCode = "P1", .PropertyName = "Property one",
                                                    .PropertyHeadPropertyCode = "P1", .PropertyHeadNumber = "000001"})
            ctx.Employees.Add(New B.Employee With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "000001",
                                                   .EmployeeName1 = "Sami", .StartDate = New Date(2020, 1, 1), .BirthDate = New Date(1990, 5, 6)})
            ' A single SaveChanges stores the cluster, the property and the employee together.
            ctx.SaveChanges()
        End Using

        Using ctx As New BayanEntities(conn)
            Dim emp = ctx.Employees.Single(Function(e) e.ClusterCode = "C1" AndAlso e.EmployeeNumber = "000001")
            Assert.Equal("Sami", emp.EmployeeName1)
            Assert.Equal(New Date(1990, 5, 6), emp.BirthDate)
            ' Find takes only "C1", so a cluster is keyed by its code alone.
            Assert.Equal("Cluster one", ctx.Clusters.Find("C1").ClusterName)

            ' Employee -> the properties it heads, and back.
            Dim prop = Assert.Single(emp.Properties)
            Assert.Equal("Property one", prop.PropertyName)
            ' Assert.Same requires the very same instance, so the context gives one object for the
            ' employee whether it is reached directly or through the property.
            Assert.Same(emp, prop.Employee)
        End Using
    End Sub

    <Fact>
    Public Sub Daltedex_employee_with_property_and_cluster_round_trips()
        Dim conn As String = NewDatabase("DaltedexModel")

        Using ctx As New DaltedexEntities(conn)
            ' The Daltedex context is used through Set(Of T) rather than through named sets such
            ' as Clusters.
            ctx.Set(Of D.Cluster)().Add(New D.Cluster With {.ClusterCode = "C1", .ClusterName = "Cluster one"})
            ctx.Set(Of D.Property)().Add(New D.Property With {.ClusterCode = "C1", .PropertyCode = "P1", .PropertyName = "Property one",
                                                              .PropertyHeadPropertyCode = "P1", .PropertyHeadNumber = "000001"})
            ctx.Set(Of D.Employee)().Add(New D.Employee With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "000001",
                                                              .EmployeeName1 = "Rana", .StartDate = New Date(2021, 2, 1), .BirthDate = New Date(1992, 3, 4)})
            ctx.SaveChanges()
        End Using

        Using ctx As New DaltedexEntities(conn)
            Dim prop = ctx.Set(Of D.Property)().Single(Function(p) p.ClusterCode = "C1" AndAlso p.PropertyCode = "P1")
            Assert.Equal("Cluster one", ctx.Set(Of D.Cluster)().Find("C1").ClusterName)

            ' Property -> its head employee, and back.
            Dim emp = prop.Employee
            Assert.Equal("Rana", emp.EmployeeName1)
            ' This checks the reverse direction: the property read through prop.Employee shows up
            ' in that employee's Properties.
            Assert.Contains(prop, emp.Properties)
        End Using
    End Sub

    <Fact>
    Public Sub GetFieldFacet_gives_the_column_MaxLength()
        Using ctx As New BayanEntities(NewDatabase("BayanModel"))
            ' The field name is passed with spaces around it, and the expected length is still
            ' returned. 6 matches the six-digit employee numbers used here.
            Dim facet = ctx.GetFieldFacet(GetType(B.Employee), Factes.MaxLength, " EmployeeNumber ")
            Assert.Equal(6, facet.Value)
            ' The generic overload returns Nothing for an unknown field instead of throwing.
            Assert.Null(ctx.GetFieldFacet(Of B.Employee)(Factes.MaxLength, "NoSuchField"))
        End Using
    End Sub

End Class
