' Builds the data behind the ticket request workflow report, in two ways. The basic path starts at
' getDatasource: it checks the filters, rebuilds Requests through FillTicketRequestDetails, and
' returns that list together with employee, employee signature and property lists built from HR
' and ST lookups. The custom path supplies data source objects through GetCustomDatasource, and
' GetCustomRelationList links them by employee or request key columns. Requests and
' RequestCustomFields are the state the class keeps between those steps. Report layout details
' come from LoadReport, the title properties and DataSetNames.
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow.Overtime
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow.TimeOff
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow.Shift
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow.Shortage
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow.Resign
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow.SalaryRaise
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.WFRequest
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.WFRequest.Ticket
Imports Raldano.Bayan.Entities.Extensions.WFRequests
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow.VariableSalary

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Ticket request report; the inherited base supplies the filters, request entities, lookups
    ''' and data context that the members below read.
    ''' </summary>
    Public Class TicketRequest
        Inherits WFRequestReportBase

#Region "Properties"

        ''' <summary>
        ''' Ties this report to the ticket request type by overriding the base property.
        ''' </summary>
        Public Overrides ReadOnly Property RequestType As Constants.RequestTypesEnum
            Get
                Return Constants.RequestTypesEnum.TicketRequest
            End Get
        End Property

        ''' <summary>
        ''' Both lists start empty here, so getDatasource can add them to its result even when no
        ''' request rows are produced.
        ''' </summary>
        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
            Me.Requests = New List(Of Views.BuiltIn.Workflow.Ticket.TicketRequest)()
            Me.RequestCustomFields = New List(Of Entities.Extensions.WFRequests.CustomField)()

        End Sub
        ''' <summary>
        ''' Holds one report row per ticket request entity; getDatasource replaces it on each call
        ''' before refilling it.
        ''' </summary>
        Private Property Requests As List(Of Views.BuiltIn.Workflow.Ticket.TicketRequest)
        Private Property RequestCustomFields As List(Of Entities.Extensions.WFRequests.CustomField)

#End Region

#Region "Get Data For Basic Reports"

        ''' <summary>
        ''' Returns six lists in a fixed order: ticket requests, custom fields, request signatures,
        ''' employee details, employee signatures and property. Reordering the Add calls changes
        ''' what each position holds.
        ''' </summary>
        Public Overrides Function getDatasource() As List(Of IEnumerable)

            ' Invalid filters stop the report with a ReportException before any lookup or data
            ' loading is done.
            If Not ValidFilters Then
                Throw New ReportException
            End If
            Dim Result = New List(Of IEnumerable)()

            ' FillTicketRequestDetails only appends, so the list is replaced first; without this,
            ' a second call would return each request twice.
            Requests = New List(Of Views.BuiltIn.Workflow.Ticket.TicketRequest)
            FillTicketRequestDetails()
            Result.Add(Requests)
            ' RequestCustomFields is private and set only in the constructor, so here it is the
            ' list created there.
            Result.Add(RequestCustomFields)
            Result.Add(RequestSignatures)
            Result.Add(GetEmployeeBasicDetailsDataSource())
            Result.Add(GetEmployeeSignatureDetailsDataSource())
            Result.Add(GetPropertyDataSource())
            Return Result

        End Function

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        ''' <summary>
        ''' For each request entity, parses its RequestDetails into a TicketsRequest, copies the
        ''' header fields and parsed values into a view row, and resolves class and sector names. It
        ''' appends to Requests and never clears it, so callers reset the list first, as
        ''' getDatasource does.
        ''' </summary>
        Public Sub FillTicketRequestDetails()
            For Each Request In WFRequestEntitiesByType
                Dim CurentRequest = New Entities.Extensions.WFRequests.TicketsRequest()
                ' FillDetails reads the raw RequestDetails of the entity; the description, class,
                ' sector and ticket counts below come from this parsed object, not from the
                ' entity.
                CurentRequest.FillDetails(Request.RequestDetails)
                Dim TicketRequest = New Views.BuiltIn.Workflow.Ticket.TicketRequest()
                TicketRequest.ClusterCode = Request.ClusterCode
                TicketRequest.PropertyCode = Request.PropertyCode
                TicketRequest.EmployeeNumber = Request.EmployeeNumber
                ' CInt raises an OverflowException if the RequestID value falls outside the
                ' Integer range.
                TicketRequest.RequestID = CInt(Request.RequestID)
                TicketRequest.RequestDate = Request.RequestDate
                TicketRequest.Description = CurentRequest.Description
                ' The code is always copied, even when the name lookup below finds nothing, so a
                ' row can carry a class code with empty class names.
                TicketRequest.TicketClassCode = CurentRequest.TicketClass
                ' An empty or Nothing class code skips the lookup and leaves both class name
                ' fields unset.
                If Not String.IsNullOrEmpty(CurentRequest.TicketClass) Then
                    ' The lookup uses the report's own cluster and property codes, not the
                    ' ClusterCode and PropertyCode copied from the request entity.
                    Dim TicketClass = ST.GetTicketClass(Me.ClusterCode, Me.PropertyCode, CurentRequest.TicketClass)
                    If TicketClass IsNot Nothing Then
                        TicketRequest.TicketClassName = TicketClass.ClassName
                        TicketRequest.TicketClassNameAlternate = TicketClass.ClassNameAlternate
                    End If
                End If
                ' Follows the same pattern as the class: the code is always copied, and the names
                ' are filled only for a non-empty code that the lookup resolves.
                TicketRequest.TicketSectorCode = CurentRequest.TicketSector
                If Not String.IsNullOrEmpty(CurentRequest.TicketSector) Then
                    Dim TicketSector = ST.GetTicketSector(Me.ClusterCode, Me.PropertyCode, CurentRequest.TicketSector)
                    If TicketSector IsNot Nothing Then
                        TicketRequest.TicketSectorName = TicketSector.SectorName
                        TicketRequest.TicketSectorNameAlternate = TicketSector.SectorNameAlternate
                    End If
                End If
                ' The three ticket counts are copied as parsed, with no totals or checks here.
                TicketRequest.ChildTicketCount = CurentRequest.ChildTickets
                TicketRequest.InfantTicketCount = CurentRequest.InfantTickets
                TicketRequest.AdultTicketCount = CurentRequest.AdultTickets

                Requests.Add(TicketRequest)
            Next
        End Sub

        ''' <summary>
        ''' Gets approved employees with their occupations and grades, limited by RequestFilterView.
        ''' It then applies the three-level admin unit view and copies each row into the
        ''' ticket-specific Employee view, adding that employee's MonthsPerTicketEntitlement.
        ''' </summary>
        Public Function GetEmployeeBasicDetailsDataSource() As List(Of Views.BuiltIn.Workflow.Ticket.Employee)
            Dim ApprovedEmployees = HR.GetEmployees(Me.ClusterCode, Me.PropertyCode, True)
            Dim Occupations = ST.GetOccupations(Me.ClusterCode, Me.PropertyCode)
            Dim Grades = ST.GetGrades(Me.ClusterCode, Me.PropertyCode)

            Dim Result = FunctionsModule.GetEmployeeBasicDetails(ApprovedEmployees, Occupations, Grades, RequestFilterView).ToList()
            ' Runs on Result before the copy loop, so whatever it sets on those rows, such as the
            ' Level1 to Level3 unit fields, is carried into the copied rows.
            FunctionsModule.ApplyThreeLevelAdminUnitView(Me.ST, Me.ClusterCode, Me.PropertyCode, Result)
            Dim EmployeeList As New List(Of Views.BuiltIn.Workflow.Ticket.Employee)()
            For Each Employee In Result
                Dim EmployeeCurrent = New Views.BuiltIn.Workflow.Ticket.Employee()
                EmployeeCurrent.ClusterCode = Employee.ClusterCode
                EmployeeCurrent.PropertyCode = Employee.PropertyCode
                EmployeeCurrent.EmployeeNumber = Employee.EmployeeNumber
                EmployeeCurrent.EmployeeFullName = Employee.EmployeeFullName
                EmployeeCurrent.EmployeeShortName = Employee.EmployeeShortName
                EmployeeCurrent.EmployeeStandardName = Employee.EmployeeStandardName
                EmployeeCurrent.EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate
                EmployeeCurrent.EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate
                EmployeeCurrent.EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate
                EmployeeCurrent.Archived = Employee.Archived
                EmployeeCurrent.CanViewSalaries = Employee.CanViewSalaries
                EmployeeCurrent.CurrencyCode = Employee.CurrencyCode
                EmployeeCurrent.CurrencyDecimals = Employee.CurrencyDecimals
                EmployeeCurrent.CurrencyFormat = Employee.CurrencyFormat
                EmployeeCurrent.CurrencyName = Employee.CurrencyName
                EmployeeCurrent.CurrencyNameAlternate = Employee.CurrencyNameAlternate
                EmployeeCurrent.CurrentBasicSalary = Employee.CurrentBasicSalary
                EmployeeCurrent.EmployeeStateCode = Employee.EmployeeStateCode
                EmployeeCurrent.EmployeeStateName = Employee.EmployeeStateName
                EmployeeCurrent.EmployeeStateNameAlternate = Employee.EmployeeStateNameAlternate
                EmployeeCurrent.EmployeeTypeCode = Employee.EmployeeTypeCode
                EmployeeCurrent.EmployeeTypeName = Employee.EmployeeTypeName
                EmployeeCurrent.EmployeeTypeNameAlternate = Employee.EmployeeTypeNameAlternate
                EmployeeCurrent.EmployeeUnitCode = Employee.EmployeeUnitCode
                EmployeeCurrent.EmployeeUnitID = Employee.EmployeeUnitID
                EmployeeCurrent.EmployeeUnitName = Employee.EmployeeUnitName
                EmployeeCurrent.EmployeeUnitNameAlternate = Employee.EmployeeUnitNameAlternate
                EmployeeCurrent.EmployeeUnitRecordOrder = Employee.EmployeeUnitRecordOrder
                EmployeeCurrent.ParentUnitID = Employee.ParentUnitID
                EmployeeCurrent.GradeCode = Employee.GradeCode
                EmployeeCurrent.GradeName = Employee.GradeName
                EmployeeCurrent.GradeNameAlternate = Employee.GradeNameAlternate
                EmployeeCurrent.Level1UnitCode = Employee.Level1UnitCode
                EmployeeCurrent.Level1UnitName = Employee.Level1UnitName
                EmployeeCurrent.Level1UnitNameAlternate = Employee.Level1UnitNameAlternate
                EmployeeCurrent.Level1UnitRecordOrder = Employee.Level1UnitRecordOrder
                EmployeeCurrent.Level2UnitCode = Employee.Level2UnitCode
                EmployeeCurrent.Level2UnitName = Employee.Level2UnitName
                EmployeeCurrent.Level2UnitNameAlternate = Employee.Level2UnitNameAlternate
                EmployeeCurrent.Level2UnitRecordOrder = Employee.Level2UnitRecordOrder
                EmployeeCurrent.Level3UnitCode = Employee.Level3UnitCode
                EmployeeCurrent.Level3UnitName = Employee.Level3UnitName
                EmployeeCurrent.Level3UnitNameAlternate = Employee.Level3UnitNameAlternate
                EmployeeCurrent.Level3UnitRecordOrder = Employee.Level3UnitRecordOrder
                EmployeeCurrent.OccupationCode = Employee.OccupationCode
                EmployeeCurrent.OccupationName = Employee.OccupationName
                EmployeeCurrent.OccupationNameAlternate = Employee.OccupationNameAlternate
                EmployeeCurrent.StartBasicSalary = Employee.StartBasicSalary
                EmployeeCurrent.StartDate = Employee.StartDate
                EmployeeCurrent.TerminationDate = Employee.TerminationDate
                ' Makes one ST.GetEmployee call per employee row and reads the entitlement
                ' straight from what it returns. The entitlement itself may be Nothing, which the
                ' next line handles.
                Dim MonthsPerTicketEntitlement = Me.ST.GetEmployee(Me.ClusterCode, Me.PropertyCode, Employee.EmployeeNumber).MonthsPerTicketEntitlement
                ' Turns a missing entitlement into zero: Nothing becomes 0, and a stored 12 stays
                ' 12.
                EmployeeCurrent.MonthsPerTicketEntitlement = (If(MonthsPerTicketEntitlement Is Nothing, 0, MonthsPerTicketEntitlement))
                EmployeeList.Add(EmployeeCurrent)
            Next
            Return EmployeeList
        End Function

        ''' <summary>
        ''' Builds signature rows for employees matched by either the request filter or the signee
        ''' filter.
        ''' </summary>
        Public Function GetEmployeeSignatureDetailsDataSource() As List(Of Views.BuiltIn.HR.EmployeeSignature)
            Dim ApprovedEmployees = HR.GetEmployees(Me.ClusterCode, Me.PropertyCode, True)
            Dim Occupations = ST.GetOccupations(Me.ClusterCode, Me.PropertyCode)
            ' Union followed by Distinct merges the two filter views, so an employee who is both
            ' requester and signee appears once in the filter.
            Dim Result = FunctionsModule.GetEmployeeSignature(ApprovedEmployees, Occupations, RequestFilterView.Union(SigneeFilterView).Distinct()).ToList()
            FunctionsModule.ApplyThreeLevelAdminUnitView(Me.ST, Me.ClusterCode, Me.PropertyCode, Result)
            Return Result
        End Function


        ''' <summary>
        ''' Always returns a one-element list. If ST.GetProperty returns Nothing, that element is a
        ''' new Property with all fields left at their defaults, so the report still gets one
        ''' property row.
        ''' </summary>
        Public Function GetPropertyDataSource() As List(Of Views.BuiltIn.General.Property)
            Dim Ent = ST.GetProperty(Me.ClusterCode, Me.PropertyCode)
            Dim Pr = New Views.BuiltIn.General.Property()
            If Ent IsNot Nothing Then
                Pr.ClusterCode = Ent.ClusterCode
                Pr.PropertyCode = Ent.PropertyCode
                Pr.PropertyName = Ent.PropertyName
                Pr.PropertyNameAlternate = Ent.PropertyNameAlternate
                Pr.PropertyPOBox = Ent.PropertyPOBox
                Pr.PropertyPhone = Ent.PropertyPhone
                Pr.PropertyMobile = Ent.PropertyMobile
                Pr.PropertyAddress = Ent.PropertyAddress
                Pr.PropertyAddressAlternate = Ent.PropertyAddressAlternate
                Pr.SocialSecurityPropertyNumber = Ent.SocialSecurityPropertyNumber
                Pr.SocialSecurityPropertyName = Ent.SocialSecurityPropertyName
                Pr.PropertyIncomeTaxNumber = Ent.PropertyIncomeTaxNumber
            End If
            Dim PrDataSource = New List(Of Views.BuiltIn.General.Property)()
            PrDataSource.Add(Pr)
            Return PrDataSource
        End Function

#End Region


#Region "Report Details"
        ''' <summary>
        ''' Returns the stored report definition as bytes, selected by the ticket request details
        ''' report enum.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return Global.Raldano.Bayan.Reports.Functions.GetReprot(Global.Raldano.Bayan.Reports.ReportEnum.WFRequestDetails_TicketRequest)
        End Function

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' Title for the same report enum, with no detail part appended.
                Return CStr(GetReportMainTitle(Global.Raldano.Bayan.Reports.ReportEnum.WFRequestDetails_TicketRequest, MainTitleDetailPartEnum.None))
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' Returning Nothing means this report has no first subtitle.
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Lists only one data set name, although getDatasource returns six lists.
        ''' </summary>
        Public Overrides ReadOnly Property DataSetNames As List(Of String)
            Get
                Dim Result = New List(Of String)()
                ' Basic
                Dim TicketRequest1 = New Views.BuiltIn.Workflow.Ticket.TicketRequest()
                ' The name is taken from the runtime type of a new TicketRequest view, the same
                ' type held in Requests, so renaming that class changes the data set name.
                Result.Add(TicketRequest1.GetType().Name)

                Return Result
            End Get
        End Property

#End Region

#Region "Get Data New Way"

#Region "CET Data Source"
        ''' <summary>
        ''' Builds the seven custom data sources. All share DataContext, CommonVeriables and
        ''' Lexicon. Ticket requests and request signatures are limited by RequestIDList. Employee
        ''' details, ticket balance and employee tickets use RequestFilterView, and signature
        ''' employees use the merged request and signee views.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomDatasource As List(Of CustomReport.DataSource.Base.Base)
            Get

                Dim Result = New List(Of CustomReport.DataSource.Base.Base)()

                Dim TicketRequest = New CustomReport.DataSource.WFRequest.Ticket.TicketRequest(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, Me.RequestIDList)
                Dim EmployeeBasicData = New CustomReport.DataSource.EmployeeBasicDetails(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon) With {.FilterView = RequestFilterView}
                Dim RequestSignatures = New CustomReport.DataSource.WFRequest.RequestSignatures(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
                ' Uses the same merged, de-duplicated filter as
                ' GetEmployeeSignatureDetailsDataSource, so both paths select the same signature
                ' employees.
                Dim EmployeeSignature = New CustomReport.DataSource.EmployeeSignature(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon) With {.FilterView = RequestFilterView.Union(SigneeFilterView).Distinct()}
                Dim TicketLeft = New CustomReport.DataSource.EmployeeTicketBalance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon) With {.FilterView = RequestFilterView}
                Dim TicketDateil = New CustomReport.DataSource.WFRequest.Ticket.EmployeeTicket(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon) With {.FilterView = RequestFilterView}
                Dim [Property] = New CustomReport.DataSource.Property(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)


                ' These are added in a different order from the one in which they were built;
                ' ticket balance and employee ticket come last.
                Result.Add(TicketRequest)
                Result.Add(RequestSignatures)
                Result.Add(EmployeeBasicData)
                Result.Add(EmployeeSignature)
                Result.Add([Property])
                Result.Add(TicketLeft)
                Result.Add(TicketDateil)
                Return Result
            End Get
        End Property

#End Region

#Region "CET Relationship"

        ''' <summary>
        ''' Links the custom data sources by name. Employee details and employee signatures are
        ''' parents of requests and signatures through employee key columns. Each ticket request is
        ''' the parent of its signatures through the request key, and of balance and ticket rows
        ''' through the employee key.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomRelationList As List(Of CustomReport.DataSource.Base.Relation)
            Get
                Dim Result = New List(Of CustomReport.DataSource.Base.Relation)()

                ' Employee key columns on both sides put each ticket request under the matching
                ' employee row.
                Result.Add(New CustomReport.DataSource.Base.Relation() With
                           {
                           .ParentName = "Employee",
                           .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns(),
                           .ChildName = "TicketRequest",
                           .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns()
                           })
                Result.Add(New CustomReport.DataSource.Base.Relation() With
                           {
                           .ParentName = "EmployeeSignature",
                           .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns(),
                           .ChildName = "RequestSignatures",
                           .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns()
                           })
                ' Uses the workflow request key, not the employee key, so signatures attach to the
                ' specific request rather than to every request of that employee.
                Result.Add(New CustomReport.DataSource.Base.Relation() With
                           {
                           .ParentName = "TicketRequest",
                           .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns(),
                           .ChildName = "RequestSignatures",
                           .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns()
                           })
                ' Joined on employee keys, so every request of one employee shows that employee's
                ' whole ticket balance.
                Result.Add(New CustomReport.DataSource.Base.Relation() With
                {
                    .ParentName = "TicketRequest",
                    .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns(),
                    .ChildName = "EmployeeTicketBalance",
                    .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns()
                })
                ' Also joined on employee keys; the EmployeeTicket rows listed under a request are
                ' all of that employee's tickets, as limited by RequestFilterView.
                Result.Add(New CustomReport.DataSource.Base.Relation() With
                {
                    .ParentName = "TicketRequest",
                    .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns(),
                    .ChildName = "EmployeeTicket",
                    .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns()
                })
                Return Result
            End Get
        End Property


#End Region


#End Region

        ''' <summary>
        ''' Number of records shown when the report is opened in the designer.
        ''' </summary>
        Public Overrides ReadOnly Property NumberOfRecordInDesignView As Integer
            Get
                Return 2
            End Get
        End Property
    End Class

End Namespace
