' Finds and deletes timekeeping attendance records, each identified by cluster, property, employee
' number, transaction type and start date together. The lookup filters records read through the
' shared DataContext. Both delete overloads pass the same five keys to DeleteTkAttendenceRecord
' and differ only in how they set Commit.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.Generic
Imports Raldano.Daltedex.Entities.Validations


Namespace Daltedex.Business.TK
Partial Public Class TK
    Inherits BusinessManagerBase
    Implements ITK

#Region "TK Records"

    Public Function GetTKAttendanceRecord(ClusterCode As String, _
                                               PropertyCode As String, _
                                               EmployeeNumber As String, _
                                               TransTypeCode As String, _
                                               StartDate As Date) As TKRecord _
                                               Implements Interfaces.TK.ITK.GetTKAttendanceRecord
        ' The persistence object is built on this manager's DataContext, so the query runs against
        ' the same context as the rest of the class.
        Dim TKRecordPersistence As New Persistence.DBContext.TKRecordPrst(DataContext)

        ' SingleOrDefault returns Nothing when no record matches all five keys and throws when
        ' more than one matches, so the five fields must identify at most one record.
        Dim TKRecord = (From i In TKRecordPersistence.GetAll() Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.EmployeeNumber = EmployeeNumber AndAlso i.TransTypeCode = TransTypeCode AndAlso i.StartDate = StartDate).SingleOrDefault

        Return TKRecord
    End Function


    Public Sub DeleteTKAttendanceRecord(ClusterCode As String, _
                                        PropertyCode As String, _
                                        EmployeeNumber As String, _
                                        TransTypeCode As String, _
                                        StartDate As Date, _
                                        Optional Commit As Boolean = True) _
                                       Implements ITK.DeleteTKAttendanceRecord

        ' Commit is True unless the caller passes False.
        DeleteTkAttendenceRecord(ClusterCode, PropertyCode, EmployeeNumber, TransTypeCode, StartDate, Commit)

    End Sub


    Public Sub DeleteTKAttendanceRecord(ClusterCode As String, _
                                        PropertyCode As String, _
                                        EmployeeNumber As String, _
                                        TransTypeCode As String, _
                                        StartDate As Date)

        ' Commit is always True here, so callers of this overload cannot defer it.
        DeleteTkAttendenceRecord(ClusterCode, PropertyCode, EmployeeNumber, TransTypeCode, StartDate, True)

    End Sub

#End Region


End Class
End Namespace
