' Builds the row sets that custom reports read, one class per source, each deriving from a base
' data source (Timekeeping, Bayan or WFRequest) that supplies the data context, cluster and
' property codes, filters and services. Timekeeping and badge sources restrict rows to the
' employees in the base's FilterView. Workflow sources walk WFRequestEntities and parse each
' request's stored details through an extension request object before flattening them into view
' rows. CustomRequestDetails builds its row type at run time, so its columns depend on the custom
' fields of the requests passed in.
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Core
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.TimeKeeping
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Verifications
Imports Raldano.Bayan.Entities.Extensions.WFRequests
Imports Raldano.Bayan.Reports
Imports Stimulsoft.Report

Namespace Bayan.Business.Reports.CustomReport.DataSource

    Partial Public Class AttendanceCard
        Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.Timekeeping

        ''' <summary>
        ''' Backing field only; the property below recomputes and overwrites it on every read, so it
        ''' never serves as a cache.
        ''' </summary>
        Private _IncludeUnApprovedVacations As Boolean

        ''' <summary>
        ''' In design view this is False without touching the filter criteria. Otherwise the Helper
        ''' reads it from FilterCriteiraObj on each access, including once per row inside
        ''' GetDataSource's query.
        ''' </summary>
        Public ReadOnly Property IncludeUnApprovedVacations As Boolean
            Get
                If DesginView Then
                    _IncludeUnApprovedVacations = False
                Else
                    _IncludeUnApprovedVacations = Helper.GetIncludeUnApprovedVacations(FilterCriteiraObj)
                End If
                Return _IncludeUnApprovedVacations
            End Get
        End Property

        Private _ManualAttendanceRecordsOnly As Boolean
        ''' <summary>
        ''' Same shape as IncludeUnApprovedVacations: False in design view, otherwise re-read from
        ''' the filter criteria on every access.
        ''' </summary>
        Public ReadOnly Property ManualAttendanceRecordsOnly As Boolean
            Get
                If DesginView Then
                    _ManualAttendanceRecordsOnly = False
                Else
                    _ManualAttendanceRecordsOnly = Helper.GetManualAttendanceRecordsOnly(FilterCriteiraObj)
                End If
                Return _ManualAttendanceRecordsOnly
            End Get
        End Property


        Public Sub New(ByRef DataContextParameter As Raldano.Bayan.EntityFramework.BayanEntities,
                       ByRef CommonVeriablesParameter As CommonVeriables,
                       ByRef LexiconParameter As Lexicon,
                       ByRef FilterCriteiraObjParameter As FilterCriteira,
                       DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub


        ''' <summary>
        ''' One row per attendance record of the employees in FilterView between FromDate and ToDate. With
        ''' ManualAttendanceRecordsOnly, only records keyed in by hand (no start device) are kept; a vacation
        ''' record is kept when its vacation is recorded for the employee on that day, or always with
        ''' IncludeUnApprovedVacations.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' A missing FromDate or ToDate leaves that end open by falling back to Date.MinValue
            ' or Date.MaxValue. The bounds are compared with StartDate including its time of day.
            ' So with ToDate at 2000-01-05 00:00, a record starting 2000-01-05 08:00 falls
            ' outside.
            Dim StartDate As Date = If(FromDate, Date.MinValue), EndDate As Date = If(ToDate, Date.MaxValue)
            Dim Records = FunctionsModule.GetTKAttendanceRecords(DataContext, ClusterCode, PropertyCode).Where(Function(x) x.StartDate >= StartDate And x.StartDate <= EndDate).ToList()
            ' Every vacation of the cluster and property is loaded into memory, regardless of
            ' employee or date. The per-record Any below scans this whole list.
            Dim Vacations = DataContext.Set(Of Entities.EmployeeVacation)().Where(Function(x) x.ClusterCode = ClusterCode And x.PropertyCode = PropertyCode).ToList()
            ' The join drops any record whose employee is not in FilterView. A vacation record
            ' passes when a vacation of the same type covers the record's start day. For example,
            ' a vacation on the 3rd to the 5th covers a record on the 4th at 09:00. A vacation
            ' with no EndDate covers only its StartDate. Rows come out ordered by employee, then
            ' start time. HourDiff is the elapsed decimal hours, so 08:00 to 16:30 gives 8.5. The
            ' out fields stay Nothing while EndDate is empty. WeekDay is the DayOfWeek enum name,
            ' such as "Monday", not a localized name.
            Dim Result = (From Record In Records
                          Join Filter In FilterView.ToList() On Record.ClusterCode Equals Filter.ClusterCode And Record.PropertyCode Equals Filter.PropertyCode And Record.EmployeeNumber Equals Filter.EmployeeNumber
                          Where (Not ManualAttendanceRecordsOnly OrElse Not Record.StartDeviceNumber.HasValue) AndAlso
                                (Record.VacationTypeCode Is Nothing OrElse IncludeUnApprovedVacations OrElse
                                 Vacations.Any(Function(v) v.EmployeeNumber = Record.EmployeeNumber And v.VacationTypeCode = Record.VacationTypeCode And v.StartDate <= Record.StartDate.Date And If(v.EndDate, v.StartDate) >= Record.StartDate.Date))
                          Order By Record.EmployeeNumber, Record.StartDate
                          Select New Reports.Views.BuiltIn.TimeKeeping.AttendanceCard With {
                              .ClusterCode = Record.ClusterCode,
                              .PropertyCode = Record.PropertyCode,
                              .EmployeeNumber = Record.EmployeeNumber,
                              .WeekDay = Record.StartDate.DayOfWeek.ToString(),
                              .VacationTypeCode = Record.VacationTypeCode,
                              .VacationTypeName = If(Record.VacationType Is Nothing, Nothing, Record.VacationType.VacationTypeName),
                              .VacationTypeNameAlternate = If(Record.VacationType Is Nothing, Nothing, Record.VacationType.VacationTypeNameAlternate),
                              .DateIn = Record.StartDate.Date,
                              .TimeIn = Record.StartDate.TimeOfDay,
                              .DateOut = If(Record.EndDate.HasValue, Record.EndDate.Value.Date, New Date?()),
                              .TimeOut = If(Record.EndDate.HasValue, Record.EndDate.Value.TimeOfDay, New TimeSpan?()),
                              .HourDiff = If(Record.EndDate.HasValue, CDec((Record.EndDate.Value - Record.StartDate).TotalHours), New Decimal?()),
                              .TKNotes = Record.TKNotes,
                              .TransTypeCode = Record.TransTypeCode}).ToList()
            Return Result
        End Function
    End Class

    ''' <summary>
    ''' Employee detail rows for badges, limited to the employees in FilterView and enriched with
    ''' occupation and grade data.
    ''' </summary>
    Public Class EmployeeBadge
        Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.Bayan

        Public Sub New(ByRef DataContextParameter As Raldano.Bayan.EntityFramework.BayanEntities, _
                       ByRef CommonVeriablesParameter As CommonVeriables, _
                       ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub
        Public Overrides Function GetDataSource() As Object
            Dim Employees = HR.GetEmployees(Me.ClusterCode, Me.PropertyCode, True)

            Dim Occupations = ST.GetOccupations(Me.ClusterCode, Me.PropertyCode)
            Dim Grades = ST.GetGrades(Me.ClusterCode, Me.PropertyCode)

            ' Employees, occupations and grades are combined by the timekeeping helper, which also
            ' receives FilterView to limit which employees appear.
            Dim Result = Reports.Views.BuiltIn.TimeKeeping.FunctionsModule.GetEmployeeBasicDetailsForTimeKeeping(Employees, Occupations, Grades, Me.FilterView)

            Dim List = Result.ToList()
            ' This is called on the materialized list and its return value is not used. The same
            ' List object is returned afterwards.
            FunctionsModule.ApplyThreeLevelAdminUnitView(ST, Me.ClusterCode, Me.PropertyCode, List)

            Return List
        End Function

    End Class

    ''' <summary>
    ''' A single-row pivot of official document types: one Int32 column per type, named by
    ''' DocumentTypeName and holding that type's DocumentTypeCode.
    ''' </summary>
    Public Class OfficialDocumentType
        Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.Bayan
        Private DesignView As Boolean
        Private NumberOfRecordsAtDesignView As Integer

        Public Sub New(ByRef DataContextParameter As Raldano.Bayan.EntityFramework.BayanEntities, _
             ByRef CommonVeriablesParameter As CommonVeriables, _
             ByRef Lexicon As Lexicon, _
             ByVal _DesignView As Boolean, _
             ByVal _NumberOfRecordAtDesignView As Integer)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
            DesignView = _DesignView
            NumberOfRecordsAtDesignView = _NumberOfRecordAtDesignView

        End Sub

        Public Overrides Function GetDataSource() As Object
            Dim _OfficialDocumentTypeList As List(Of Raldano.Bayan.Entities.OfficialDocumentType) = ST.GetOfficialDocumentTypes(Me.ClusterCode, Me.PropertyCode).ToList()

            Dim DtTable As DataTable = New DataTable
            DtTable.TableName = "OfficialDocumentType"
            Dim Ary As Integer() = _OfficialDocumentTypeList.Select(Function(x) x.DocumentTypeCode).ToArray()
            Dim DC As DataColumn
            ' Column names come from DocumentTypeName. Two types with the same name make
            ' Columns.Add throw a DuplicateNameException.
            For i As Integer = 0 To _OfficialDocumentTypeList.Count - 1 Step 1
                DC = New DataColumn(_OfficialDocumentTypeList(i).DocumentTypeName, GetType(System.Int32))
                DtTable.Columns.Add(DC)
            Next

            ' The upper bound is Count - 1, so with no document types the array is empty. The
            ' table then gets one row with no columns.
            Dim Values(_OfficialDocumentTypeList.Count - 1) As Object

            For i As Integer = 0 To _OfficialDocumentTypeList.Count - 1 Step 1
                Values(i) = _OfficialDocumentTypeList(i).DocumentTypeCode
            Next

            Dim RR As DataRow
            RR = DtTable.NewRow
            ' ItemArray fills cells in column order, so Values(i) lands in the column made from
            ' the same list entry. For types "A" (code 1) and "B" (code 2), the row reads A=1,
            ' B=2.
            RR.ItemArray = Values

            DtTable.Rows.Add(RR)

            Return DtTable

        End Function
    End Class
End Namespace

Namespace Bayan.Business.Reports.CustomReport.DataSource.WFRequest
    ''' <summary>
    ''' One row per workflow request in WFRequestEntities, carrying the request's cluster, property,
    ''' employee number and request ID.
    ''' </summary>
    Public Class CustomRequest
        Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.WFRequest

        Public Sub New(ByRef DataContextParameter As Raldano.Bayan.EntityFramework.BayanEntities, _
                       ByRef CommonVeriablesParameter As CommonVeriables, _
                       ByRef Lexicon As Lexicon, _
                       ByVal RequestIDListParameter As List(Of Long))
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
        End Sub
        Public Overrides Function GetDataSource() As Object

            Dim list As New List(Of Raldano.Bayan.Business.Reports.Views.Custom.Workflow.CustomRequest)

            ' Each request's details are parsed into a CustomeRequest keyed by its request type ID
            ' before the row is built.
            For Each request In WFRequestEntities
                Dim CustomeRequestObject = New Raldano.Bayan.Entities.Extensions.WFRequests.CustomeRequest(request.RequestTypeID.ToString() _
                              )
                CustomeRequestObject.FillDetails(request.RequestDetails)


                Dim bayanRequest = New Raldano.Bayan.Business.Reports.Views.Custom.Workflow.CustomRequest

                bayanRequest.ClusterCode = request.ClusterCode
                bayanRequest.PropertyCode = request.PropertyCode
                bayanRequest.EmployeeNumber = request.EmployeeNumber
                bayanRequest.RequestID = request.RequestID

                list.Add(bayanRequest)

            Next
            Return list
        End Function
    End Class

    Public Class CustomRequestDetails
        Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.WFRequest

        Public Sub New(ByRef DataContextParameter As Raldano.Bayan.EntityFramework.BayanEntities, _
                       ByRef CommonVeriablesParameter As CommonVeriables, _
                       ByRef Lexicon As Lexicon, _
                       ByVal RequestIDListParameter As List(Of Long))
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
        End Sub

        ''' <summary>
        ''' Produces one object per request whose properties are the four key columns plus the union
        ''' of every custom field name seen across all requests. Each custom field is typed String.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Dim ListOfColumns As New Dictionary(Of String, Type)
            Dim ListOfFieldsValue As New Dictionary(Of String, String)
            Dim ListOfRecordsValues As New List(Of Dictionary(Of String, String))

            ListOfColumns.Add("ClusterCode", GetType(String))
            ListOfColumns.Add("PropertyCode", GetType(String))
            ListOfColumns.Add("EmployeeNumber", GetType(String))
            ListOfColumns.Add("RequestID", GetType(Integer))
            ' Each request gets its own name-to-value dictionary. Values are held as strings here
            ' and converted to the column types only when the objects are built.
            For Each request In WFRequestEntities
                ListOfFieldsValue = New Dictionary(Of String, String)
                ListOfFieldsValue.Add("ClusterCode", request.ClusterCode)
                ListOfFieldsValue.Add("PropertyCode", request.PropertyCode)
                ListOfFieldsValue.Add("EmployeeNumber", request.EmployeeNumber)
                ' RequestID is stored as text in the string dictionary and converted back to
                ' Integer below. An ID beyond the Int32 range would make Convert.ChangeType throw.
                ListOfFieldsValue.Add("RequestID", request.RequestID)


                Dim CustomeRequestObject = New Raldano.Bayan.Entities.Extensions.WFRequests.CustomeRequest(request.RequestTypeID.ToString() _
                              )
                CustomeRequestObject.FillDetails(request.RequestDetails)
                For Each field In CustomeRequestObject.CustomFields
                    Dim ControlType As String = field.ControlType
                    ' A field name seen on an earlier request is reused as the same column, so
                    ' differing requests share one column set.
                    If Not ListOfColumns.ContainsKey(field.FieldName) Then
                        ListOfColumns.Add(field.FieldName, GetType(String))
                    End If

                    ' Dictionary.Add throws if one request has two fields with the same name, or a
                    ' field named like a key column such as "ClusterCode".
                    ListOfFieldsValue.Add(field.FieldName, field.FieldValue)


                Next
                ListOfRecordsValues.Add(ListOfFieldsValue)

            Next


            ' The column map goes to Helper.CreateClass. The properties of the returned type are
            ' matched by name against each record's dictionary below.
            Dim Type As Type = Helper.CreateClass("CustomRequestDetails", ListOfColumns)
            Dim Props = Type.GetProperties()
            ' A List(Of T) of the generated type is built by reflection so the result is a typed
            ' collection. It is handled through IList to allow Add.
            Dim Records = CType(Activator.CreateInstance(GetType(List(Of )).MakeGenericType(Type)), System.Collections.IList)
            For Each RecordValues In ListOfRecordsValues

                Dim _Object = Activator.CreateInstance(Type)

                For i As Integer = 0 To Props.Length - 1 Step 1

                    Dim Propinfo = Props(i)

                    ' A property whose name this record lacks yields Nothing; this happens for a
                    ' field that only other requests carry. For String properties ChangeType keeps
                    ' that as Nothing.
                    Dim FieldValue = (From item In RecordValues Where item.Key = Propinfo.Name _
                                                    Select item.Value).SingleOrDefault()

                    Propinfo.SetValue(_Object, Convert.ChangeType(FieldValue, Propinfo.PropertyType))

                Next

                Records.Add(_Object)
            Next

            Return Records
        End Function
    End Class

    Partial Public Class Loan
        Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.WFRequest

        Public Sub New(ByRef DataContextParameter As Raldano.Bayan.EntityFramework.BayanEntities, _
               ByRef CommonVeriablesParameter As CommonVeriables, _
               ByRef Lexicon As Lexicon, _
               ByVal RequestIDListParameter As List(Of Long))
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
        End Sub
        Private _LoanTypes As List(Of Raldano.Bayan.Entities.LoanType)
        ''' <summary>
        ''' Loaded from ST on first read and then kept for the lifetime of this instance, so all
        ''' requests in one GetDataSource call share one lookup.
        ''' </summary>
        Public ReadOnly Property LoanTypes As List(Of Raldano.Bayan.Entities.LoanType)
            Get
                If _LoanTypes Is Nothing Then
                    _LoanTypes = ST.GetLoanTypes(Me.ClusterCode, Me.PropertyCode).ToList()
                End If
                Return _LoanTypes
            End Get
        End Property


        ''' <summary>
        ''' One row per loan request in RequestIDList: the loan details the request carries, with its loan
        ''' type's names, the number of monthly payments that recover the amount and the month of the last one.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Dim List As New List(Of Reports.Views.BuiltIn.Workflow.LoanRequest)
            For Each Request In WFRequestEntities
                Dim LoanRequest As New Raldano.Bayan.Entities.Extensions.WFRequests.LoanRequest
                LoanRequest.FillDetails(Request.RequestDetails)
                ' Nothing when no loan type has the request's ID, and the name fields then stay
                ' Nothing through ?.. SingleOrDefault throws if two loan types share the ID.
                Dim LoanType = LoanTypes.SingleOrDefault(Function(x) x.LoanTypeID = LoanRequest.LoanTypeID)
                ' This is the number of whole monthly payments needed to cover the amount, rounded
                ' up. For example, 10,000 at 3,000 a month gives 3.33, rounded up to 4. A zero
                ' MonthlyPayment gives 0 instead of dividing by zero.
                Dim RecoveryPeriod As Integer = If(LoanRequest.MonthlyPayment = 0, 0, CInt(Math.Ceiling(LoanRequest.LoanAmount / LoanRequest.MonthlyPayment)))
                ' ToDate is the month of the last installment: the start date plus RecoveryPeriod
                ' - 1 months. A January start with 4 payments ends in April. It stays Nothing when
                ' there is no start date or the period is 0.
                List.Add(New Reports.Views.BuiltIn.Workflow.LoanRequest With {
                    .ClusterCode = Request.ClusterCode,
                    .PropertyCode = Request.PropertyCode,
                    .RequestID = Request.RequestID,
                    .EmployeeNumber = Request.EmployeeNumber,
                    .InstallmentStartDate = LoanRequest.InstallmentStartDate,
                    .Description = LoanRequest.Description,
                    .LoanTypeID = LoanRequest.LoanTypeID,
                    .LoanTypeName = LoanType?.LoanTypeName,
                    .LoanTypeNameAlternate = LoanType?.LoanTypeNameAlternate,
                    .LoanAmount = LoanRequest.LoanAmount,
                    .MonthlyPayment = LoanRequest.MonthlyPayment,
                    .RecoveryPeriod = RecoveryPeriod,
                    .ToDate = If(LoanRequest.InstallmentStartDate.HasValue AndAlso RecoveryPeriod > 0, LoanRequest.InstallmentStartDate.Value.AddMonths(RecoveryPeriod - 1), New Date?())})
            Next
            Return List
        End Function
    End Class

End Namespace
