Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports
    Partial Public MustInherit Class BayanTKSheetReportBase
        Inherits BayanReportBase

#Region "Constructors"
        ''' <summary>
        ''' The default constructor
        ''' </summary>
        ''' <param name="pmEFConnStr">The connection String from the webconfig</param>
        Public Sub New(ByVal pmEFConnStr As String)
            MyBase.New(pmEFConnStr)

        End Sub


        ''' <summary>
        ''' The constructor that allows at the same time selecting source and having all subordinates under the select source
        ''' </summary>
        ''' <param name="pmEFConnStr">The connection String from the webconfig</param>
        ''' <param name="SourceParameter">Parameter to indicate whether source code is user group or administrator unit</param>
        Public Sub New(ByVal pmEFConnStr As String, ByVal SourceParameter As SourceEnum)
            MyBase.New(pmEFConnStr, SourceParameter)
        End Sub


        ''' <summary>
        ''' The Constructor that allows passing the db context
        ''' </summary>
        Public Sub New(ByVal pmDataContext As BayanEntities)
            MyBase.New(pmDataContext)
        End Sub

#End Region


#Region "Helper Properties"

        ''' <summary>
        ''' keeps Lists of Legend
        ''' </summary>
        Private _LegendList As List(Of LegendView)
        ''' <summary>
        ''' Filled on first read and kept for the life of the instance; an empty list is kept, a
        ''' Nothing result is fetched again.
        ''' </summary>
        Public ReadOnly Property LegendList() As List(Of LegendView)
            Get
                If _LegendList Is Nothing Then _LegendList = GetLegendDS()
                Return _LegendList
            End Get
        End Property

        ''' <summary>
        ''' A list of timekeeping records after getting them from timekeeping sheet ,we will group them 
        ''' </summary>
        Private _TKDailySheet As List(Of AttendanceSheetView)
        ''' <summary>
        ''' Cached after the first read. Only the arguments of that first read are used, and later
        ''' reads with other dates, statuses or mode return the same list. Use a new instance for
        ''' another range.
        ''' </summary>
        Default Public ReadOnly Property TKDailySheet(ByVal FromDate As Date, ByVal ToDate As Date, ByVal EmployeeStatus As List(Of String), Optional ByVal CheckAttendanceMode As Boolean = False) As List(Of AttendanceSheetView)
            Get
                ' A Nothing result is not kept, so the query runs again on the next read; an empty
                ' list is kept.
                If _TKDailySheet Is Nothing Then _TKDailySheet = GetTKDailySheet(FromDate, ToDate, EmployeeStatus, CheckAttendanceMode)
                Return _TKDailySheet
            End Get
        End Property




        ''' <summary>
        ''' A list of timekeeping records for the scheduled vacations and scheduled travels
        ''' </summary>
        Private _TKRecords As List(Of TKRecord)
        Public ReadOnly Property TKRecords() As List(Of TKRecord)
            Get
                ' Loaded once per instance, so records added or closed afterwards are not seen by
                ' this report.
                If _TKRecords Is Nothing Then _TKRecords = GetTKRecord()
                Return _TKRecords
            End Get
        End Property

        Private Function GetTKRecord() As List(Of TKRecord)
            Dim TKRecordDBContext As New Persistence.DBContext.TKRecordPrst(DataContext)
            Dim TKRecords As List(Of TKRecord) = (From TK In TKRecordDBContext.GetAll()
                                             Where TK.ClusterCode = ClusterCode And TK.PropertyCode = PropertyCode And
                                            Not TK.EndDate.HasValue And (TK.TransTypeCode = "A" Or TK.TransTypeCode = "L")).ToList
            Return TKRecords
        End Function


        ''' <summary>
        ''' A list of Distinct Employees and Vacation Type then we use function to bring the timekeeping records for each employee and vacation type
        ''' </summary>
        Private _UsedVacationTypes As List(Of VacationTypesView)

        Public ReadOnly Property UsedVacationTypes() As List(Of VacationTypesView)
            Get
                ' Loaded once per instance and shared by every later read.
                If _UsedVacationTypes Is Nothing Then _UsedVacationTypes = GetUsedVacationTypes()
                Return _UsedVacationTypes
            End Get
        End Property

        ''' <summary>
        ''' lists  timekeeping records for the employees in the selected attendance mode
        ''' </summary>
        Private _AttendanceGeneralQry As List(Of AttendanceSheetView)
        ''' <summary>
        ''' Like TKDailySheet, the dates and statuses count only on the first read of this instance;
        ''' later reads return the cached list.
        ''' </summary>
        Public ReadOnly Property GeneralAttendanceQry(ByVal FromDate As Date, ByVal ToDate As Date, ByVal EmployeeStatus As List(Of String)) As List(Of AttendanceSheetView)
            Get
                If _AttendanceGeneralQry Is Nothing Then _AttendanceGeneralQry = GetGeneralAttendanceQry(FromDate, ToDate, EmployeeStatus)
                Return _AttendanceGeneralQry
            End Get
        End Property

        ''' <summary>
        ''' Gets the list of approved vacations in the attendance Sheet
        ''' </summary>
        Private _VacationsQry As List(Of AttendanceSheetView)
        ''' <summary>
        ''' Cached on first read, so later statuses, employee types or employee lists are ignored.
        ''' </summary>
        Public ReadOnly Property VacationsQry(ByVal EmployeeStatus As List(Of String), ByVal UserEmployeeTypesQry As IQueryable(Of UserEmployeeType), ByVal EmployeesInTKDailySheet As List(Of String)) As List(Of AttendanceSheetView)
            Get
                If _VacationsQry Is Nothing Then _VacationsQry = GetVacationsQry(EmployeeStatus, UserEmployeeTypesQry, EmployeesInTKDailySheet)
                Return _VacationsQry
            End Get
        End Property
        ''' <summary>
        ''' Held as Nullable so that a False answer is cached too and the lookup runs only once per
        ''' instance.
        ''' </summary>
        Private _ConsiderVacationTypesArray As Nullable(Of Boolean)
        Public ReadOnly Property ConsiderVacationTypesArray As Boolean
            Get
                If Not _ConsiderVacationTypesArray.HasValue Then
                    _ConsiderVacationTypesArray = Me(MultiSelectionArrays.VacationTypes)
                End If

                Return _ConsiderVacationTypesArray
            End Get
        End Property
        ''' <summary>
        ''' The Attendance Sheet Details QUery which includes the employees, vacations and dates
        ''' </summary>
        Private _AttendanceSheetDetail As List(Of AttendanceSheetDetailsView)

        ''' <summary>
        ''' Cached on first read, so FilterView and PrintBlanckSheet passed later have no effect on
        ''' this instance.
        ''' </summary>
        Public ReadOnly Property AttendanceSheetDetailsQry(ByVal FromDate As Date,
                                                      ByVal ToDate As Date,
                                                      ByVal EmployeeStatus As List(Of String),
                                                      ByVal FilterView As List(Of FilterView),
                                                       ByVal PrintBlanckSheet As Boolean) As List(Of AttendanceSheetDetailsView)
            Get
                If _AttendanceSheetDetail Is Nothing Then _AttendanceSheetDetail = GetAttendanceSheetDetails(FromDate, ToDate, EmployeeStatus, FilterView, PrintBlanckSheet)
                Return _AttendanceSheetDetail
            End Get
        End Property

#End Region
    End Class
End Namespace
