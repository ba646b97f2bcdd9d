Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Persistence.DBContext
Imports Xunit

''' <summary>
''' Daltedex's persistence through BOTCodeSetupPrst (PersistenceBase over DaltedexEntities).
''' </summary>
Public Class DaltedexPersistenceTests

    Private ReadOnly ConnStr As String = TestDatabase.NewConnectionString("DaltedexModel")

    Private Shared Function NewSetup(TCode As String, Optional SourceID As Integer? = Nothing) As BOTCodeSetup
        Return New BOTCodeSetup With {.ClusterCode = "C1", .PropertyCode = "P1", .TCode = TCode, .TCodeSourceID = SourceID}
    End Function

    <Fact>
    Public Sub InsertedSetupsAreReadBackByGetAll()
        Using Cxt As New DaltedexEntities(ConnStr)
            Dim Prst As New BOTCodeSetupPrst(Cxt)
            Prst.Insert(NewSetup("T1"), True)
            Prst.Insert(NewSetup("T2"), True)
        End Using

        Using Cxt As New DaltedexEntities(ConnStr)
            Dim Codes = New BOTCodeSetupPrst(Cxt).GetAll().OrderBy(Function(S) S.TCode).Select(Function(S) S.TCode).ToArray()
            Assert.Equal({"T1", "T2"}, Codes)
        End Using
    End Sub

    <Fact>
    Public Sub UpdatedSetupIsFoundBySearchBy()
        Using Cxt As New DaltedexEntities(ConnStr)
            Dim Prst As New BOTCodeSetupPrst(Cxt)
            Dim Setup As BOTCodeSetup = NewSetup("T1")
            Prst.Insert(Setup, True)
            Prst.Insert(NewSetup("T2"), True)
            Setup.TCodeSourceID = 3
            Prst.Update(Setup, True)
        End Using

        Using Cxt As New DaltedexEntities(ConnStr)
            Dim Found = New BOTCodeSetupPrst(Cxt).SearchBy(Function(S) S.TCode = "T1").ToList()
            Assert.Equal(3, Found.Single().TCodeSourceID)
        End Using
    End Sub

    <Fact>
    Public Sub DeletedSetupIsGone()
        Using Cxt As New DaltedexEntities(ConnStr)
            Dim Prst As New BOTCodeSetupPrst(Cxt)
            Prst.Insert(NewSetup("T1"), True)
        End Using

        Using Cxt As New DaltedexEntities(ConnStr)
            Dim Prst As New BOTCodeSetupPrst(Cxt)
            Dim Stored As BOTCodeSetup = Prst.SearchBy(Function(S) S.TCode = "T1").Single()
            Prst.Delete(Stored, True)
        End Using

        Using Cxt As New DaltedexEntities(ConnStr)
            Assert.Empty(New BOTCodeSetupPrst(Cxt).GetAll())
        End Using
    End Sub

    <Fact>
    Public Sub DeleteOfASetupNotStoredThrowsApplicationException()
        Using Cxt As New DaltedexEntities(ConnStr)
            Dim Prst As New BOTCodeSetupPrst(Cxt)
            Prst.Insert(NewSetup("T1"), True)
            Dim Ex = Assert.Throws(Of ApplicationException)(Sub() Prst.Delete(NewSetup("T9"), True))
            Assert.Equal("Entity doesn't exist in the repository", Ex.Message)
        End Using
    End Sub

    <Fact>
    Public Sub InsertWithoutCommitIsStoredOnlyAtCommit()
        Using Cxt As New DaltedexEntities(ConnStr), Reader As New DaltedexEntities(ConnStr)
            Dim Prst As New BOTCodeSetupPrst(Cxt)
            Prst.Insert(NewSetup("T1"), False)
            Assert.Empty(New BOTCodeSetupPrst(Reader).GetAll())

            Prst.Commit()
            Assert.Equal("T1", New BOTCodeSetupPrst(Reader).GetAll().Single().TCode)
        End Using
    End Sub

    <Fact>
    Public Sub DeletedLeaveTypeIsTheOneGivenAmongItsCluster()
        Using Cxt As New DaltedexEntities(ConnStr)
            Dim Prst As New ScouterLeaveTypePrst(Cxt)
            Prst.Insert(New ScouterLeaveType With {.ClusterCode = "C1", .LeaveTypeID = 1, .LeaveTypeName = "Sick"}, True)
            Prst.Insert(New ScouterLeaveType With {.ClusterCode = "C1", .LeaveTypeID = 2, .LeaveTypeName = "Annual"}, True)
        End Using

        Using Cxt As New DaltedexEntities(ConnStr)
            Call New ScouterLeaveTypePrst(Cxt).Delete(New ScouterLeaveType With {.ClusterCode = "C1", .LeaveTypeID = 2}, True)
        End Using

        Using Cxt As New DaltedexEntities(ConnStr)
            Assert.Equal("Sick", New ScouterLeaveTypePrst(Cxt).GetAll().Single().LeaveTypeName)
        End Using
    End Sub

End Class
