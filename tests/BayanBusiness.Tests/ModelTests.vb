Imports System.Data.Entity.Core.Metadata.Edm
Imports System.Data.Entity.Infrastructure
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Xunit

''' <summary>
''' The SQLite schema a new database gets (BayanModel.sql) against the store model (BayanModel.ssdl):
''' a column the model requires is NOT NULL, and a key the database generates is the table's rowid.
''' </summary>
Public Class ModelTests

    Public Class Column
        Public Property name As String
        Public Property type As String
        Public Property notnull As Long
        Public Property pk As Long
        Public Property hidden As Long
    End Class

    <Fact>
    Public Sub SchemaRequiresWhatTheModelRequiresAndGeneratesItsIdentityKeys()
        Dim ConnStr As String = TestData.NewConnectionString()
        TestData.Add(ConnStr, New Cluster With {.ClusterCode = TestData.Cluster, .ClusterName = "Cluster"})
        Dim Faults As New List(Of String)
        Using Cxt As New BayanEntities(ConnStr)
            Dim Workspace As MetadataWorkspace = DirectCast(Cxt, IObjectContextAdapter).ObjectContext.MetadataWorkspace
            ' The store space must hold exactly one container, or Single throws; OfType keeps the
            ' entity sets and drops the association sets.
            For Each StoreSet In Workspace.GetItems(Of EntityContainer)(DataSpace.SSpace).Single().BaseEntitySets.OfType(Of EntitySet)()
                Dim Columns = Cxt.Database.SqlQuery(Of Column)("PRAGMA table_xinfo([" & StoreSet.Table & "])").ToDictionary(Function(C) C.name)
                For Each Member In StoreSet.ElementType.Properties
                    ' A model property with no column of that name throws KeyNotFoundException
                    ' here instead of adding a fault.
                    Dim Stored As Column = Columns(Member.Name)
                    If Not Member.Nullable AndAlso Stored.notnull = 0 AndAlso Stored.pk = 0 Then Faults.Add(StoreSet.Table & "." & Member.Name & " nullable")
                    If Member.IsStoreGeneratedComputed AndAlso Stored.hidden < 2 Then Faults.Add(StoreSet.Table & "." & Member.Name & " not computed")
                    If Member.IsStoreGeneratedIdentity AndAlso Not (Stored.pk = 1 AndAlso Stored.type = "INTEGER") Then Faults.Add(StoreSet.Table & "." & Member.Name & " not generated")
                Next
            Next
        End Using
        Assert.Empty(Faults)
    End Sub

End Class
