#Region "Imports"

Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities.TK.Enums

#End Region

Namespace Bayan.Business.TK

    ''' <summary>
    ''' TK business implementation.
    ''' </summary>
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

#Region "TKRecord"

        ''' <summary>
        ''' Get TKRecords in the date range given.
        ''' </summary>
        ''' <param name="ClusterCode">Employee cluster code.</param>
        ''' <param name="PropertyCode">Employee property code.</param>
        ''' <param name="StartDate">Table record start date.</param>
        ''' <param name="EndDate">Table recods end date.</param>
        ''' <param name="EmployeeNumber">Employee EmployeeNumber.</param>
        ''' <returns>TKRecords.</returns>
        Public Function GetTKAttendanceRecords(ClusterCode As String, PropertyCode As String, StartDate As Date,
                                               EndDate As Date, EmployeeNumber As String) As IQueryable(Of TKRecord) Implements ITK.GetTKAttendanceRecords
            ' EndDate moves one day ahead so the strict "<" bound below still keeps records from
            ' any time on the end day. For example, an end date of day 5 becomes day 6, and
            ' records at 23:00 on day 5 are included. A time of day on EndDate carries over to the
            ' cut-off.
            EndDate = EndDate.AddDays(1)
            Dim tKRecordPrst As New TKRecordPrst(DataContext)
            ' An empty EmployeeNumber matches every employee on the site. The query is deferred
            ' and only runs when the caller enumerates it, so DataContext must still be open then.
            Dim attendanceRecords = tKRecordPrst.GetAll.
                    Where(Function(i) i.ClusterCode = ClusterCode AndAlso
                            i.PropertyCode = PropertyCode AndAlso
                            i.StartDate >= StartDate AndAlso i.StartDate < EndDate AndAlso
                            (i.EmployeeNumber = EmployeeNumber Or EmployeeNumber = String.Empty)).
                    OrderBy(Function(i) i.Employee.EmployeeFullName)
            Return From i In attendanceRecords
        End Function

        ''' <summary>
        ''' Get employee arrival date from his daily record.
        ''' </summary>
        ''' <param name="ClusterCode">Employee cluster code.</param>
        ''' <param name="PropertyCode">Employee property code.</param>
        ''' <param name="EmployeeNumber">Employee no.</param>
        ''' <param name="DayDate">Day date for arrival date request.</param>
        ''' <returns>Arrival date.</returns>
        Public Function GetTKEmployeeArrivalDate(ClusterCode As String, PropertyCode As String,
                                                 EmployeeNumber As String, DayDate As Date) As Date? Implements ITK.GetTKEmployeeArrivalDate
            Dim tKRecordPrst As New TKRecordPrst(DataContext)

            ' Year, month and day are compared separately so any time on DayDate matches. Only "A"
            ' records count, in any letter case. Take 1 of the earliest lets SingleOrDefault
            ' return Nothing when there are no matches and never throw when there are several.
            Dim record = (From i In tKRecordPrst.GetAll
                          Where i.ClusterCode = ClusterCode AndAlso
                              i.PropertyCode = PropertyCode AndAlso
                              i.EmployeeNumber = EmployeeNumber AndAlso
                              i.StartDate.Year = DayDate.Year AndAlso
                              i.StartDate.Month = DayDate.Month AndAlso
                              i.StartDate.Day = DayDate.Day AndAlso
                              i.TransTypeCode.ToUpper = "A"
                          Order By i.StartDate
                          Take 1).SingleOrDefault

            If record Is Nothing Then
                Return Nothing
            Else
                Return record.StartDate
            End If
        End Function

#End Region

    End Class

End Namespace
