' Keeps a per-session selection of bank branch codes and of custody item codes in staging tables.
' Each Get method returns the stored rows for the given keys as an unexecuted query. Each Save
' method first loads those rows through the matching Get method, then compares them with the
' requested codes: it deletes stored rows whose code was not requested, inserts rows for new
' codes, and finally persists the changes once.
Imports System.Linq.Expressions
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.TK

    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

#Region "Custody Items Array"

        ''' <summary>
        ''' A bank branch selection row is identified by cluster, property and session together, and
        ''' all three must match.
        ''' </summary>
        Public Function GetBankBranchesArray(ClusterCode As String, PropertyCode As String, SessionID As String) As IQueryable(Of BankBranchesArray) Implements ITK.GetBankBranchesArray
            Return (From i As BankBranchesArray In (New BankBranchesArrayPrst(DataContext)).GetAll
                      Where i.ClusterCode = ClusterCode And
                             i.PropertyCode = PropertyCode And
                             i.SessionID = SessionID)

        End Function

        Public Sub SaveBankBranchesSelection(ClusterCode As String, PropertyCode As String, SessionID As String, BanckBrancheCodes As List(Of String)) Implements ITK.SaveBankBranchesSelection
            ' The rows are loaded into a list so that the comparison runs in memory and the same
            ' row objects can be handed to Delete later.
            Dim bankBrancheArrayCodes = (From bb In GetBankBranchesArray(ClusterCode, PropertyCode, SessionID)).ToList
            ' Except also removes duplicates, so a code requested twice is inserted once. For
            ' example, stored {A,B} and requested {B,C} give C to add and A to delete.
            Dim bankBrancheToAddCodes = (From code In BanckBrancheCodes.Except(From bb In bankBrancheArrayCodes
                                                                               Select bb.BankBranchCode)
                                         Select code).ToList()
            Dim bankBrancheToDelCodes = (From bb In bankBrancheArrayCodes
                                         Where Not BanckBrancheCodes.Contains(bb.BankBranchCode)
                                         Select bb.BankBranchCode).ToList()
            Dim Context As New BankBranchesArrayPrst(DataContext)
            For Each code In bankBrancheToDelCodes
                ' SingleOrDefault throws if two stored rows for this session share the same branch
                ' code.
                Dim bankBrancheToDel As BankBranchesArray = (From bb In bankBrancheArrayCodes
                                                          Where bb.BankBranchCode = code).SingleOrDefault
                Context.Delete(bankBrancheToDel, False)
            Next
            For Each code In bankBrancheToAddCodes
                Context.Insert(New BankBranchesArray With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .SessionID = SessionID, .BankBranchCode = code}, False)
            Next
            ' Both the deletions and the insertions are persisted by this one Commit call.
            Context.Commit()
        End Sub


        ''' <summary>
        ''' Custody item rows have no property code, so they are keyed by cluster and session only.
        ''' </summary>
        Public Function GetCustodyItemsArray(ClusterCode As String, SessionID As String) As IQueryable(Of CustodyItemsArray) Implements ITK.GetCustodyItemsArray
            Return (From i As CustodyItemsArray In (New CustodyItemsArrayPrst(DataContext)).GetAll
                      Where i.ClusterCode = ClusterCode And
                             i.SessionID = SessionID)
        End Function

        Public Sub SaveCustodyItemsSelection(ClusterCode As String, SessionID As String, CICodes As List(Of String)) Implements ITK.SaveCustodyItemsSelection
            ' Only the codes are loaded here, so each row to delete is looked up again from the
            ' store inside the delete loop.
            Dim CustodyItemsArrayCodes = GetCustodyItemsArray(ClusterCode, SessionID).Select(Function(i) i.CustItemCode).ToList
            Dim CustodyItemsToAddCodes = CICodes.Except(CustodyItemsArrayCodes)
            Dim CustodyItemsToDelCodes = CustodyItemsArrayCodes.Except(CICodes)
            Dim Context As New CustodyItemsArrayPrst(DataContext)
            For index = 0 To CustodyItemsToAddCodes.Count - 1
                Context.Insert(New CustodyItemsArray With {.ClusterCode = ClusterCode, .CustItemCode = CustodyItemsToAddCodes(index), .SessionID = SessionID}, False)
            Next
            For index = 0 To CustodyItemsToDelCodes.Count - 1
                Dim CustItemCodeToDelete As String = CustodyItemsToDelCodes(index)
                Dim CustodyItemToDelete As CustodyItemsArray = (From R As CustodyItemsArray In Context.GetAll
                                                             Where R.SessionID = SessionID And
                                                                   R.CustItemCode = CustItemCodeToDelete And
                                                                   R.ClusterCode = ClusterCode).SingleOrDefault
                Context.Delete(CustodyItemToDelete, False)
            Next
            ' These changes are persisted through SaveChanges, not through the context's Commit.
            SaveChanges()
        End Sub

#End Region

    End Class

End Namespace
