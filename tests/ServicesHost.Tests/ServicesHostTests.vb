Imports Xunit
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Daltedex.EntityFramework
Imports B = Raldano.Bayan.Entities
Imports D = Raldano.Daltedex.Entities

''' <summary>
''' One operation of each line, called over HTTP through a WCF channel on the contract.
''' </summary>
Public Class ServicesHostTests
    Implements IClassFixture(Of ServicesFixture)

    Private ReadOnly _services As ServicesFixture

    Public Sub New(Services As ServicesFixture)
        _services = Services
    End Sub

    <Fact>
    Public Sub Bayan_ST_answers_GetProperty_from_its_database()
        Using Context As New BayanEntities(_services.BayanConnStr)
            Context.Properties.Add(New B.Property With {.ClusterCode = "C1", .PropertyCode = "P1", .PropertyName = "Head office"})
            Context.SaveChanges()
        End Using

        Dim Found = _services.Channel(Of Raldano.Bayan.Interfaces.ST.IST)("Bayan/ST").GetProperty("C1", "P1")

        Assert.Equal("Head office", Found.PropertyName)
    End Sub

    <Fact>
    Public Sub Daltedex_ST_answers_GetCluster_from_its_database()
        Using Context As New DaltedexEntities(_services.DaltedexConnStr)
            Context.Clusters.Add(New D.Cluster With {.ClusterCode = "C1", .ClusterName = "North"})
            Context.SaveChanges()
        End Using

        Dim Found = _services.Channel(Of Raldano.Daltedex.Interfaces.ST.IST)("Daltedex/ST").GetCluster("C1")

        Assert.Equal("North", Found.ClusterName)
    End Sub

End Class
