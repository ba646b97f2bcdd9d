' Reads and writes time-keeping records for one cluster and property through persistor objects,
' each built over the shared DataContext. Changes queued with Commit False stay pending in that
' context until a later commit or SaveChanges. Some lookups return an IQueryable, so their
' filtering runs only when the caller enumerates them. SaveVacationTypesSelection brings the
' stored per-session vacation-type rows in line with a requested list, then saves once.
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.TK
Partial Public Class TK
    Inherits Base.BusinessManagerBase
    Implements Raldano.Bayan.Interfaces.TK.ITK

#Region " Monthly Latencies "

    Public Sub UpdateMonthlyLatency(ByVal MonthlyLatency As Entities.MonthlyLatency, Commit As Boolean) Implements Raldano.Bayan.Interfaces.TK.ITK.UpdateMonthlyLatency
        ' Commit is passed straight to the persistor; with False the update waits for a later save
        ' on the same context.
        Dim Persistor As New MonthlyLatencyPrst(DataContext)
        Persistor.Update(MonthlyLatency, Commit)
    End Sub

    Public Sub InsertMonthlyLatency(MontlyLatencyEntity As Entities.MonthlyLatency, Commit As Boolean) Implements Raldano.Bayan.Interfaces.TK.ITK.InsertMonthlyLatency
        Dim Persistor As New MonthlyLatencyPrst(DataContext)
        Persistor.Insert(MontlyLatencyEntity, Commit)
    End Sub

    Public Function GetPayRollMonths(ClusterCode As String, PropertyCode As String) As System.Collections.Generic.List(Of Entities.PayrollMonth) Implements Interfaces.TK.ITK.GetPayRollMonths
        Dim Persistor As New PayrollMonthPrst(DataContext)
        ' The rows are filtered with LINQ, sorted by ID and copied into a list, so the caller gets
        ' a fixed snapshot.
        Return (From i In Persistor.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode Order By i.ID Select i).ToList
    End Function

#End Region

#Region " USER Employee Type Filter "

    Public Function GetEmployeeTypesByUserRules(ClusterCode As String, PropertyCode As String, UserID As Integer) As System.Linq.IQueryable(Of Entities.EmployeeType) Implements Interfaces.TK.ITK.GetEmployeeTypesByUserRules
        Dim userEmployeeTypesPrst As New UserEmployeeTypePrst(DataContext)
        Dim EmployeeTypePrst As New EmployeeTypePrst(DataContext)

        ' The codes are first copied into a list so the next query can test membership with
        ' Contains; a user with no rows gives an empty list and so no employee types.
        Dim EmployeeTypesCodes As List(Of String) = (From i In userEmployeeTypesPrst.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.UserID = UserID Select i.EmployeeTypeCode).ToList

        ' The query is returned unexecuted and runs only when the caller enumerates it.
        Return (From i In EmployeeTypePrst.GetAll Where EmployeeTypesCodes.Contains(i.EmployeeTypeCode) Order By i.EmployeeTypeCode)

    End Function

#End Region

    Function PublicHolidayExists(ByVal ClusterCode As String, PropertyCode As String, ByVal TargetDate As Date) As Boolean Implements Interfaces.TK.ITK.PublicHolidayExists
        Dim Prop = GetST.GetProperty(ClusterCode, PropertyCode)
        ' The holiday range starts and ends on TargetDate, so only that single day is checked; any
        ' holiday found gives True.
        Return GetST.GetPublicHoildaysOnPeriod(ClusterCode, PropertyCode, TargetDate, TargetDate).Count > 0
    End Function

#Region " Edit Vacation Textual "

    Function GetVacationTypeArrays(ByVal ClusterCode As String, PropertyCode As String, SessionID As String) As System.Linq.IQueryable(Of Entities.VacationTypesArray) Implements Interfaces.TK.ITK.GetVacationTypeArrays
        Dim Persistor As New VacationTypesArrayPrst(DataContext)

        Return From i In Persistor.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode And i.SessionID = SessionID

    End Function

    Function GetVacationTypeArray(ByVal ClusterCode As String, PropertyCode As String, VacationTypeCode As String, SessionID As String) As Entities.VacationTypesArray Implements Interfaces.TK.ITK.GetVacationTypeArray
        Dim Persistor As New VacationTypesArrayPrst(DataContext)

        ' SingleOrDefault gives Nothing when no row matches and throws if more than one row
        ' matches.
        Return (From i In Persistor.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode And i.SessionID = SessionID And i.VacationTypeCode = VacationTypeCode).SingleOrDefault

    End Function

    Public Sub SaveVacationTypesSelection(ClusterCode As String, PropertyCode As String, SessionID As String, SelectVactionArrayVactionTypeCode As List(Of String)) Implements Interfaces.TK.ITK.SaveVacationTypesSelection
        Dim VactionTypesArrays = GetVacationTypeArrays(ClusterCode, PropertyCode, SessionID)


        ' The codes already stored for the session are copied into a list before the two set
        ' differences are taken.
        Dim NewVactionTypeCode = (From i In VactionTypesArrays Select i.VacationTypeCode).ToList

        ' Example: stored {A, B} and selected {B, C} give ToInsert {C} and ToDelete {A}, while B
        ' is left untouched; Except also drops duplicate codes.
        Dim ToInsert = SelectVactionArrayVactionTypeCode.Except(NewVactionTypeCode)
        Dim ToDelete = NewVactionTypeCode.Except(SelectVactionArrayVactionTypeCode)

        ' Each new row is queued with Commit False, so nothing is written before SaveChanges
        ' below.
        For i = 0 To ToInsert.Count - 1
            Dim TypeArray As New Entities.VacationTypesArray
            TypeArray.ClusterCode = ClusterCode
            TypeArray.PropertyCode = PropertyCode
            TypeArray.VacationTypeCode = ToInsert(i)
            TypeArray.SessionID = SessionID
            InsertVacationTypeArray(TypeArray, False)
        Next

        For i = 0 To ToDelete.Count - 1
            ' Each code to remove is looked up again to get its entity for the delete.
            Dim TypeArray = GetVacationTypeArray(ClusterCode, PropertyCode, ToDelete(i), SessionID)
            DeleteVacationTypeArray(TypeArray, False)
        Next
        ' A single SaveChanges writes all the queued inserts and deletes together.
        SaveChanges()
    End Sub

    ''' <summary>
    ''' Commit defaults to False, so the insert stays pending unless a caller asks for it to be
    ''' committed.
    ''' </summary>
    Private Sub InsertVacationTypeArray(VacationTypesArray As Entities.VacationTypesArray, Optional Commit As Boolean = False) Implements Interfaces.TK.ITK.InsertVacationTypeArray
        Dim Persistor As New VacationTypesArrayPrst(DataContext)
        Persistor.Insert(VacationTypesArray, Commit)
    End Sub

#End Region

End Class
End Namespace
