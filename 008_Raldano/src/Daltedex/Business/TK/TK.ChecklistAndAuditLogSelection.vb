' Keeps per-session selections of employment checklist codes and audit-log table names, scoped by
' cluster, and for checklists also by property. Each Get method returns a filtered query over its
' persistence wrapper. Each Save method reads the current rows through the matching Get, diffs
' them against the requested list, queues inserts and deletes, then calls SaveChanges once. Save
' and Get must filter on the same keys, or the diff will miss or duplicate rows.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence.DBContext
Imports System.Data.Entity

Namespace Daltedex.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

#Region "EmploymentChecklistArray"
        Public Function GetEmploymentCheckListArray(ClusterCode As String, PropertyCode As String, SessionID As String) As IQueryable(Of EmploymentCheckListArray) Implements ITK.GetEmploymentCheckListArray
            Dim DBContext As New EmploymentChecklistArrayPrst(DataContext)
            Return (From i In DBContext.GetAll Where i.ClusterCode = ClusterCode AndAlso
            i.PropertyCode = PropertyCode AndAlso i.SessionID = SessionID)
        End Function

        Public Sub SaveEmploymentCheckListSelection(ClusterCode As String, PropertyCode As String, SessionID As String, ECCodes As List(Of String)) Implements ITK.SaveEmploymentCheckListSelection
            ' Stored codes are read as strings so that Except can compare them with the incoming
            ' string list.
            Dim ToDelete = (From i In GetEmploymentCheckListArray(ClusterCode, PropertyCode, SessionID)
                            Select i.CLCode).Cast(Of String).ToList

            ' Except returns distinct set differences, e.g. stored {1,2} and requested {2,3} give
            ' insert {3} and delete {1}; a code repeated in ECCodes is inserted once.
            Dim ToInsert = ECCodes.Except(ToDelete)
            Dim ToDelete2 = ToDelete.Except(ECCodes)

            Dim MprMarsMagnet As New EmploymentChecklistArrayPrst(DataContext)

            For i = 0 To ToInsert.Count - 1
                Dim MprMar As New EmploymentCheckListArray
                MprMar.ClusterCode = ClusterCode
                MprMar.PropertyCode = PropertyCode
                ' A non-numeric code makes CInt throw, so SaveChanges at the end is never reached.
                MprMar.CLCode = CInt(ToInsert.ElementAtOrDefault(i))
                MprMar.SessionID = SessionID
                MprMarsMagnet.Insert(MprMar, False)
            Next

            For i As Integer = 0 To ToDelete2.Count - 1
                Dim ECCode = ToDelete2.ElementAtOrDefault(i)
                ' SingleOrDefault throws if more than one row matches the four keys and yields
                ' Nothing when none does.
                Dim MarMprdeletedObject = (From R In MprMarsMagnet.GetAll Where R.SessionID = SessionID AndAlso
                             R.CLCode = ECCode AndAlso R.ClusterCode = ClusterCode And
                                 R.PropertyCode = PropertyCode).SingleOrDefault
                MprMarsMagnet.Delete(MarMprdeletedObject, False)
            Next
            ' One SaveChanges after both loops persists the inserts and deletes as a single batch.
            SaveChanges()
        End Sub

#End Region

#Region "AuditLogTablesArray"
        ''' <summary>
        ''' Unlike checklists, audit-log selections have no property key, only session and cluster.
        ''' </summary>
        Public Function GetAuditLogArray(ClusterCode As String, SessionID As String) As IQueryable(Of AuditLogTablesArray) Implements ITK.GetAuditLogArray
            Dim DBContext As New AuditLogTablesArrayPrst(DataContext)
            Return (From i In DBContext.GetAll Where i.SessionID = SessionID AndAlso
             i.ClusterCode = ClusterCode)
        End Function

        Public Sub SaveAuditLogArraysSelection(ClusterCode As String, SessionID As String, TabelNames As List(Of String)) Implements ITK.SaveAuditLogArraysSelection
            ' Table names are compared with the default string equality, so differing case counts
            ' as a different table.
            Dim [To] = (From i In GetAuditLogArray(ClusterCode, SessionID)
                        Select i.TableName).ToList

            Dim ToInsert = TabelNames.Except([To])
            Dim ToDelete2 = [To].Except(TabelNames)

            Dim MprMarsMagnet As New AuditLogTablesArrayPrst(DataContext)

            For i = 0 To ToInsert.Count - 1
                Dim MprMar As New AuditLogTablesArray
                MprMar.TableName = ToInsert.ElementAtOrDefault(i)
                MprMar.SessionID = SessionID
                MprMar.ClusterCode = ClusterCode
                MprMarsMagnet.Insert(MprMar, False)
            Next

            For i As Integer = 0 To ToDelete2.Count - 1
                Dim DeletedName = ToDelete2.ElementAtOrDefault(i)
                ' The row is located by session, table name and cluster, the same keys
                ' GetAuditLogArray filters on.
                Dim MarMprdeletedObject = (From R In MprMarsMagnet.GetAll Where R.SessionID = SessionID AndAlso
                             R.TableName = DeletedName AndAlso R.ClusterCode = ClusterCode).SingleOrDefault
                MprMarsMagnet.Delete(MarMprdeletedObject, False)
            Next
            SaveChanges()
        End Sub

#End Region
    End Class
End Namespace
