Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Persistence.DBContext
Imports Xunit

''' <summary>
''' Bayan's persistence through BankPrst (PersistenceBase over BayanEntities).
''' </summary>
Public Class BayanPersistenceTests

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so each test takes its own
    ''' connection string from TestDatabase.NewConnectionString.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestDatabase.NewConnectionString("BayanModel")

    ''' <summary>
    ''' All banks are in cluster C1 and property P1; only the code and the name vary.
    ''' </summary>
    Private Shared Function NewBank(Code As String, Name As String) As Bank
        Return New Bank With {.ClusterCode = "C1", .PropertyCode = "P1", .BankCode = Code, .BankName = Name}
    End Function

    <Fact>
    Public Sub InsertedBanksAreReadBackByGetAll()
        Using Cxt As New BayanEntities(ConnStr)
            Dim Prst As New BankPrst(Cxt)
            ' True as the second argument stores the bank at once;
            ' InsertWithoutCommitIsStoredOnlyAtCommit shows what False does.
            Prst.Insert(NewBank("B1", "First"), True)
            Prst.Insert(NewBank("B2", "Second"), True)
        End Using

        Using Cxt As New BayanEntities(ConnStr)
            ' Sorting by code keeps the assertion independent of the order GetAll returns.
            Dim Codes = New BankPrst(Cxt).GetAll().OrderBy(Function(B) B.BankCode).Select(Function(B) B.BankCode).ToArray()
            Assert.Equal({"B1", "B2"}, Codes)
        End Using
    End Sub

    <Fact>
    Public Sub UpdatedBankIsFoundBySearchBy()
        Using Cxt As New BayanEntities(ConnStr)
            Dim Prst As New BankPrst(Cxt)
            Dim Bank As Bank = NewBank("B1", "Old name")
            Prst.Insert(Bank, True)
            Prst.Insert(NewBank("B2", "Other"), True)
            ' The same object that was inserted is changed and then passed to Update.
            Bank.BankName = "New name"
            Prst.Update(Bank, True)
        End Using

        Using Cxt As New BayanEntities(ConnStr)
            ' SearchBy takes a predicate on Bank; only B1 matches, so Single also checks that B2
            ' was not changed.
            Dim Found = New BankPrst(Cxt).SearchBy(Function(B) B.BankCode = "B1").ToList()
            Assert.Equal("New name", Found.Single().BankName)
        End Using
    End Sub

    <Fact>
    Public Sub DeletedBankIsGone()
        Using Cxt As New BayanEntities(ConnStr)
            Dim Prst As New BankPrst(Cxt)
            Prst.Insert(NewBank("B1", "First"), True)
        End Using

        Using Cxt As New BayanEntities(ConnStr)
            Dim Prst As New BankPrst(Cxt)
            ' The bank passed to Delete is the one loaded by this context.
            Dim Stored As Bank = Prst.SearchBy(Function(B) B.BankCode = "B1").Single()
            Prst.Delete(Stored, True)
        End Using

        Using Cxt As New BayanEntities(ConnStr)
            Assert.Empty(New BankPrst(Cxt).GetAll())
        End Using
    End Sub

    <Fact>
    Public Sub DeleteOfABankNotStoredFindsNoMatch()
        ' BankPrst's match takes First, which throws when no stored bank has the codes.
        Using Cxt As New BayanEntities(ConnStr)
            Dim Prst As New BankPrst(Cxt)
            ' Nothing was stored in this test's database, so B9 has no match.
            Assert.Throws(Of InvalidOperationException)(Sub() Prst.Delete(NewBank("B9", "Missing"), True))
        End Using
    End Sub

    <Fact>
    Public Sub InsertWithoutCommitIsStoredOnlyAtCommit()
        ' Both contexts open the same database: Cxt writes, and Reader shows only what has been
        ' saved.
        Using Cxt As New BayanEntities(ConnStr), Reader As New BayanEntities(ConnStr)
            Dim Prst As New BankPrst(Cxt)
            Prst.Insert(NewBank("B1", "First"), False)
            ' The insert with False has not been saved yet, so Reader finds no bank.
            Assert.Empty(New BankPrst(Reader).GetAll())

            ' Commit saves the pending insert, after which Reader sees B1.
            Prst.Commit()
            Assert.Equal("B1", New BankPrst(Reader).GetAll().Single().BankCode)
        End Using
    End Sub

    <Fact>
    Public Sub DeletedOvertimeIsTheOneOfTheGivenDocument()
        Using Cxt As New BayanEntities(ConnStr)
            Dim Prst As New OvertimePrst(Cxt)
            ' The two rows share employee, date and type and differ only in DocumentNumber. This
            ' first insert is not committed on its own.
            Prst.Insert(New Overtime With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "E1", .OTDate = #1/2/2024#, .OTTypeCode = "N", .DocumentNumber = "D1"}, False)
            ' The commit on this insert also stores the pending D1 row; the final assertion finds
            ' D1 in the database.
            Prst.Insert(New Overtime With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "E1", .OTDate = #1/2/2024#, .OTTypeCode = "N", .DocumentNumber = "D2"}, True)
        End Using

        Using Cxt As New BayanEntities(ConnStr)
            ' A new, untracked Overtime with D2's values is passed, and DocumentNumber is the only
            ' value that separates it from D1. Call is needed to invoke a method on a New
            ' expression.
            Call New OvertimePrst(Cxt).Delete(New Overtime With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "E1", .OTDate = #1/2/2024#, .OTTypeCode = "N", .DocumentNumber = "D2"}, True)
        End Using

        Using Cxt As New BayanEntities(ConnStr)
            ' Only D1 remains, so the delete removed just the row of the given document.
            Assert.Equal("D1", New OvertimePrst(Cxt).GetAll().Single().DocumentNumber)
        End Using
    End Sub

End Class
