Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Persistence.DBContext
Imports Xunit

''' <summary>
''' Daltedex's persistence through BOTCodeSetupPrst (PersistenceBase over DaltedexEntities).
''' </summary>
Public Class DaltedexPersistenceTests

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so each test gets its own connection
    ''' string and a new, empty database file. The tests that expect GetAll to be empty, or to hold
    ''' exactly the rows they inserted, depend on this.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestDatabase.NewConnectionString("DaltedexModel")

    ''' <summary>
    ''' Every setup shares cluster C1 and property P1, so rows differ only in TCode and, when given,
    ''' the source ID; TCodeSourceID stays Nothing otherwise.
    ''' </summary>
    Private Shared Function NewSetup(TCode As String, Optional SourceID As Integer? = Nothing) As BOTCodeSetup
        Return New BOTCodeSetup With {.ClusterCode = "C1", .PropertyCode = "P1", .TCode = TCode, .TCodeSourceID = SourceID}
    End Function

    <Fact>
    Public Sub InsertedSetupsAreReadBackByGetAll()
        ' Rows are written through one context and read through a new one, so GetAll has to reach
        ' the database instead of giving back entities the writing context already tracks.
        Using Cxt As New DaltedexEntities(ConnStr)
            Dim Prst As New BOTCodeSetupPrst(Cxt)
            ' With True the row is stored at once; the commit test shows that with False nothing
            ' is visible until Commit.
            Prst.Insert(NewSetup("T1"), True)
            Prst.Insert(NewSetup("T2"), True)
        End Using

        Using Cxt As New DaltedexEntities(ConnStr)
            ' The test doesn't rely on any order from GetAll: sorting by TCode first lets the
            ' comparison with {"T1", "T2"} hold whatever order the rows come back in.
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
            ' T2 gives the later search a row it has to leave out.
            Prst.Insert(NewSetup("T2"), True)
            ' Setup is the same object this context inserted, so changing it and calling Update
            ' writes 3 to the stored T1 row.
            Setup.TCodeSourceID = 3
            Prst.Update(Setup, True)
        End Using

        Using Cxt As New DaltedexEntities(ConnStr)
            Dim Found = New BOTCodeSetupPrst(Cxt).SearchBy(Function(S) S.TCode = "T1").ToList()
            ' Single fails unless exactly one row has TCode T1, so the update must not have added
            ' a second row.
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
            ' Here Delete gets the entity this context loaded, while the leave-type test and
            ' LeftAfterDeletingTheSecond pass a new object that only carries the key values.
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
            ' T9 was never stored, so Delete throws instead of doing nothing; T1 is stored first
            ' to show it throws even when the table has rows.
            Dim Ex = Assert.Throws(Of ApplicationException)(Sub() Prst.Delete(NewSetup("T9"), True))
            Assert.Equal("Entity doesn't exist in the repository", Ex.Message)
        End Using
    End Sub

    <Fact>
    Public Sub InsertWithoutCommitIsStoredOnlyAtCommit()
        ' Cxt writes, and Reader shows what has actually reached the database file.
        Using Cxt As New DaltedexEntities(ConnStr), Reader As New DaltedexEntities(ConnStr)
            Dim Prst As New BOTCodeSetupPrst(Cxt)
            ' With False the row waits in Cxt, so Reader sees an empty table until Commit on the
            ' same persistence object saves it.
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
            ' Both leave types are in cluster C1 and differ only by LeaveTypeID, so a delete that
            ' matched on the cluster alone would remove both.
            Prst.Insert(New ScouterLeaveType With {.ClusterCode = "C1", .LeaveTypeID = 1, .LeaveTypeName = "Sick"}, True)
            Prst.Insert(New ScouterLeaveType With {.ClusterCode = "C1", .LeaveTypeID = 2, .LeaveTypeName = "Annual"}, True)
        End Using

        Using Cxt As New DaltedexEntities(ConnStr)
            ' The object given to Delete has no name and isn't tracked by this new context; the
            ' test expects the stored row with cluster C1 and ID 2 to go. Call is needed because
            ' the statement begins with New.
            Call New ScouterLeaveTypePrst(Cxt).Delete(New ScouterLeaveType With {.ClusterCode = "C1", .LeaveTypeID = 2}, True)
        End Using

        Using Cxt As New DaltedexEntities(ConnStr)
            Assert.Equal("Sick", New ScouterLeaveTypePrst(Cxt).GetAll().Single().LeaveTypeName)
        End Using
    End Sub

    <Fact>
    Public Sub DeletedRowIsTheOneGivenAmongRowsOfTheSameEmployeeOrTable()
        ' In each pair the rows match on cluster, property, and employee or table, and differ in
        ' one field: document number, date, movement date or session. The single row left shows
        ' Delete removed only the row with the second value.
        Assert.Equal("D1", LeftAfterDeletingTheSecond(Function(Cxt) New OvertimePrst(Cxt),
            New Overtime With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "E1", .OTDate = #1/2/2024#, .DocumentNumber = "D1"},
            Function() New Overtime With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "E1", .OTDate = #1/2/2024#, .DocumentNumber = "D2"}).Single().DocumentNumber)
        Assert.Equal(#1/2/2024#, LeftAfterDeletingTheSecond(Function(Cxt) New TKDailySheetPrst(Cxt),
            New TKDailySheet With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "E1", .TKDate = #1/2/2024#},
            Function() New TKDailySheet With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "E1", .TKDate = #1/3/2024#}).Single().TKDate)
        Assert.Equal(#1/2/2024#, LeftAfterDeletingTheSecond(Function(Cxt) New CareerTerminationPrst(Cxt),
            New CareerTermination With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "E1", .MovementDate = #1/2/2024#},
            Function() New CareerTermination With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "E1", .MovementDate = #2/2/2024#}).Single().MovementDate)
        Assert.Equal("S1", LeftAfterDeletingTheSecond(Function(Cxt) New AuditLogTablesArrayPrst(Cxt),
            New AuditLogTablesArray With {.ClusterCode = "C1", .TableName = "Banks", .SessionID = "S1"},
            Function() New AuditLogTablesArray With {.ClusterCode = "C1", .TableName = "Banks", .SessionID = "S2"}).Single().SessionID)
    End Sub

    ''' <summary>Stores both rows, deletes a copy of the second through a new context and gives the rows left.</summary>
    Private Function LeftAfterDeletingTheSecond(Of T As Class)(NewPrst As Func(Of DaltedexEntities, Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of T)), First As T, Second As Func(Of T)) As List(Of T)
        Using Cxt As New DaltedexEntities(ConnStr)
            ' First is inserted without committing. The second Insert, through another persistence
            ' object on the same context, commits with True, and the row left at the end shows
            ' First was saved by it as well.
            NewPrst(Cxt).Insert(First, False)
            NewPrst(Cxt).Insert(Second(), True)
        End Using
        Using Cxt As New DaltedexEntities(ConnStr)
            ' Second is a factory, so this call builds a new object with the same values as the
            ' inserted one, and the new context tracks nothing.
            NewPrst(Cxt).Delete(Second(), True)
        End Using
        Using Cxt As New DaltedexEntities(ConnStr)
            ' ToList reads the rows while Cxt is still open, before End Using disposes it.
            Return NewPrst(Cxt).GetAll().ToList()
        End Using
    End Function

End Class
