' Builds the data for the new-hire workflow request report: one row per workflow request of this
' type, filled with the employee's profile, admin unit, contract and personal details, plus side
' lists for signatures, allowances, banks and the property header. getDatasource checks the
' filters, rebuilds the request rows through FillNewHireRequestDetails, then gathers every side
' list into one ordered list of lists. The helpers read the inherited ClusterCode, PropertyCode,
' RequestFilterView and WFRequestEntitiesByType, and several reload the same employee, occupation
' and grade queries instead of sharing results. A second path, GetCustomDatasource with
' GetCustomRelationList, describes the same sets as named custom data sources linked by key
' columns.
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence

Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base

Namespace Bayan.Business.Reports
    Partial Public Class NewHireRequestReport
        Inherits WFRequestReportBase
        ''' <summary>
        ''' Ties this report to the new-hire request type; the inherited request members such as
        ''' WFRequestEntitiesByType are presumably narrowed by this value.
        ''' </summary>
        Public Overrides ReadOnly Property RequestType As Entities.Extensions.Constants.RequestTypesEnum
            Get
                Return Entities.Extensions.Constants.RequestTypesEnum.NewHire
            End Get
        End Property
        ''' <summary>
        ''' Passes both arguments straight to the base; no state of its own is set up here.
        ''' </summary>
        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        ''' <summary>
        ''' Holds the request rows built by FillNewHireRequestDetails and becomes the first list in
        ''' the data source; getDatasource replaces it on each call, so rows never carry over
        ''' between calls.
        ''' </summary>
        Private Property Requests As List(Of Views.BuiltIn.Workflow.NewHire.Employee) = New List(Of Views.BuiltIn.Workflow.NewHire.Employee)
        ''' <summary>
        ''' Starts as an empty list and is added unchanged as the second entry of the data source.
        ''' </summary>
        Private Property RequestCustomFields As List(Of WFRequests.CustomField) = New List(Of WFRequests.CustomField)


        ''' <summary>
        ''' Position matters in the result: the request rows come first, then custom fields, request
        ''' signatures, employee signatures, dependants, vacation entitlement, profile allowances,
        ''' property allowances, banks and finally the property header. Inserting or reordering an
        ''' Add shifts the index of every later list.
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Fails before any database work when the inherited filter check rejects the current
            ' filters, so callers get a ReportException instead of an empty report.
            If Not ValidFilters Then
                Throw New ReportException
            End If
            Dim LocalDatasource As New List(Of System.Collections.IEnumerable)
            ' Requests starts from an empty list on each call; the fill adds one row per workflow
            ' request.
            Requests = New List(Of Views.BuiltIn.Workflow.NewHire.Employee)
            FillNewHireRequestDetails()
            ' Requests must be added after FillNewHireRequestDetails has run, because the fill
            ' adds to the list object that was just created above.
            LocalDatasource.Add(Requests)
            LocalDatasource.Add(RequestCustomFields)
            LocalDatasource.Add(RequestSignatures)
            ' Each helper below runs its own queries when called; none of them depends on the rows
            ' built by the fill.
            LocalDatasource.Add(GetEmployeeSignatureDetailsDataSource())
            LocalDatasource.Add(GetEmployeeDependantsDataSource())
            LocalDatasource.Add(GetVacationEntitlementDataSource())
            LocalDatasource.Add(GetEmployeeProfileAllowanceDataSource())
            LocalDatasource.Add(GetEmployeePropertyAllowanceDataSource())
            LocalDatasource.Add(GetEmployeeBanksDataSource())
            LocalDatasource.Add(GetPropertyDataSource())
            Return LocalDatasource
        End Function
        ''' <summary>
        ''' Selects the HR filter mode, which the base class uses when interpreting the report's
        ''' filters.
        ''' </summary>
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        ''' <summary>
        ''' For every workflow request of this type it creates one row, copies the request keys and
        ''' the parsed description, then adds employee details from two sources: the basic-detail
        ''' view (names, admin units, grade, occupation, salary) and the employee entity (personal,
        ''' contract, ticket and insurance data). A request whose employee is found in neither
        ''' source still produces a row with only the request fields set.
        ''' </summary>
        Public Sub FillNewHireRequestDetails()
            ' The third argument to GetEmployees is True here and in the other helpers, so all of
            ' them work from the same employee set.
            Dim RequestEmployees As IQueryable(Of Employee) = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim Occupations As IQueryable(Of Occupation) = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim Grades As IQueryable(Of Grade) = ST.GetGrades(ClusterCode, PropertyCode)
            ' ToList materialises the details once, so the per-request lookup in the loop runs in
            ' memory rather than sending a query for each request.
            Dim EmployeeDetails As List(Of Views.BuiltIn.HR.Employee) = GetEmployeeBasicDetails(RequestEmployees, Occupations, Grades, RequestFilterView).ToList
            Dim Employee As Employee
            Dim EmployeeDetail As Views.BuiltIn.HR.Employee
            Dim RequestEmployee As Views.BuiltIn.Workflow.NewHire.Employee
            Dim RequestEmployeeDetail As WFRequests.NewHireRequest
            ' Runs on the materialised list before the loop, so the Level1 to Level3 unit values
            ' copied into each row are whatever this call leaves in the details.
            ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, EmployeeDetails)
            ' One iteration per workflow request; two requests for the same employee produce two
            ' rows carrying the same employee data but different RequestID values.
            For Each WFRequestEntity As Entities.WFRequest In WFRequestEntitiesByType
                RequestEmployeeDetail = New WFRequests.NewHireRequest
                ' Parses the stored request details into a NewHireRequest; only its Description is
                ' used for the row.
                RequestEmployeeDetail.FillDetails(WFRequestEntity.RequestDetails)
                RequestEmployee = New Views.BuiltIn.Workflow.NewHire.Employee
                RequestEmployee.ClusterCode = WFRequestEntity.ClusterCode
                RequestEmployee.PropertyCode = WFRequestEntity.PropertyCode
                RequestEmployee.EmployeeNumber = WFRequestEntity.EmployeeNumber
                RequestEmployee.RequestID = WFRequestEntity.RequestID
                RequestEmployee.Description = RequestEmployeeDetail.Description
                ' Matches on EmployeeNumber alone within details already limited to ClusterCode
                ' and PropertyCode. SingleOrDefault returns Nothing when no detail matches,
                ' leaving the name, unit and salary fields unset, and throws if two details share
                ' the number.
                EmployeeDetail = EmployeeDetails.Where(Function(x) x.EmployeeNumber = WFRequestEntity.EmployeeNumber).SingleOrDefault
                ' Everything in this block is copied field by field, so a new column on the row
                ' view stays empty until an assignment is added here.
                If EmployeeDetail IsNot Nothing Then
                    RequestEmployee.EmployeeShortName = EmployeeDetail.EmployeeShortName
                    RequestEmployee.EmployeeStandardName = EmployeeDetail.EmployeeStandardName
                    RequestEmployee.EmployeeFullName = EmployeeDetail.EmployeeFullName
                    RequestEmployee.EmployeeShortNameAlternate = EmployeeDetail.EmployeeShortNameAlternate
                    RequestEmployee.EmployeeStandardNameAlternate = EmployeeDetail.EmployeeStandardNameAlternate
                    RequestEmployee.EmployeeFullNameAlternate = EmployeeDetail.EmployeeFullNameAlternate
                    RequestEmployee.Level1UnitCode = EmployeeDetail.Level1UnitCode
                    RequestEmployee.Level1UnitName = EmployeeDetail.Level1UnitName
                    RequestEmployee.Level1UnitNameAlternate = EmployeeDetail.Level1UnitNameAlternate
                    RequestEmployee.Level1UnitRecordOrder = EmployeeDetail.Level1UnitRecordOrder
                    RequestEmployee.Level2UnitCode = EmployeeDetail.Level2UnitCode
                    RequestEmployee.Level2UnitName = EmployeeDetail.Level2UnitName
                    RequestEmployee.Level2UnitNameAlternate = EmployeeDetail.Level2UnitNameAlternate
                    RequestEmployee.Level2UnitRecordOrder = EmployeeDetail.Level2UnitRecordOrder
                    RequestEmployee.Level3UnitCode = EmployeeDetail.Level3UnitCode
                    RequestEmployee.Level3UnitName = EmployeeDetail.Level3UnitName
                    RequestEmployee.Level3UnitNameAlternate = EmployeeDetail.Level3UnitNameAlternate
                    RequestEmployee.Level3UnitRecordOrder = EmployeeDetail.Level3UnitRecordOrder
                    RequestEmployee.EmployeeUnitCode = EmployeeDetail.EmployeeUnitCode
                    RequestEmployee.EmployeeUnitID = EmployeeDetail.EmployeeUnitID
                    RequestEmployee.EmployeeUnitName = EmployeeDetail.EmployeeUnitName
                    RequestEmployee.EmployeeUnitNameAlternate = EmployeeDetail.EmployeeUnitNameAlternate
                    RequestEmployee.EmployeeUnitRecordOrder = EmployeeDetail.EmployeeUnitRecordOrder
                    RequestEmployee.GradeCode = EmployeeDetail.GradeCode
                    RequestEmployee.GradeName = EmployeeDetail.GradeName
                    RequestEmployee.GradeNameAlternate = EmployeeDetail.GradeNameAlternate
                    RequestEmployee.OccupationCode = EmployeeDetail.OccupationCode
                    RequestEmployee.OccupationName = EmployeeDetail.OccupationName
                    RequestEmployee.OccupationNameAlternate = EmployeeDetail.OccupationNameAlternate
                    RequestEmployee.EmployeeTypeCode = EmployeeDetail.EmployeeTypeCode
                    RequestEmployee.EmployeeTypeName = EmployeeDetail.EmployeeTypeName
                    RequestEmployee.EmployeeTypeNameAlternate = EmployeeDetail.EmployeeTypeNameAlternate
                    RequestEmployee.EmployeeStateCode = EmployeeDetail.EmployeeStateCode
                    RequestEmployee.EmployeeStateName = EmployeeDetail.EmployeeStateName
                    RequestEmployee.EmployeeStateNameAlternate = EmployeeDetail.EmployeeStateNameAlternate
                    RequestEmployee.CurrencyCode = EmployeeDetail.CurrencyCode
                    RequestEmployee.CurrencyName = EmployeeDetail.CurrencyName
                    RequestEmployee.CurrencyNameAlternate = EmployeeDetail.CurrencyNameAlternate
                    RequestEmployee.CurrencyDecimals = EmployeeDetail.CurrencyDecimals
                    RequestEmployee.CurrencyFormat = EmployeeDetail.CurrencyFormat
                    RequestEmployee.Archived = EmployeeDetail.Archived
                    RequestEmployee.TerminationDate = EmployeeDetail.TerminationDate
                    RequestEmployee.CanViewSalaries = EmployeeDetail.CanViewSalaries
                    RequestEmployee.StartDate = EmployeeDetail.StartDate
                    RequestEmployee.StartBasicSalary = EmployeeDetail.StartBasicSalary
                    RequestEmployee.CurrentBasicSalary = EmployeeDetail.CurrentBasicSalary
                End If

                ' Loads the full employee entity with the report's ClusterCode and PropertyCode
                ' rather than the request's own codes; a missing employee skips the whole block
                ' but the row is still added.
                Employee = ST.GetEmployee(ClusterCode, PropertyCode, WFRequestEntity.EmployeeNumber)
                If Employee IsNot Nothing Then
                    RequestEmployee.EmployeeName1 = Employee.EmployeeName1
                    RequestEmployee.EmployeeName2 = Employee.EmployeeName2
                    RequestEmployee.EmployeeName3 = Employee.EmployeeName3
                    RequestEmployee.EmployeeName4 = Employee.EmployeeName4
                    RequestEmployee.EmployeeNameAlternate1 = Employee.EmployeeName1Alternate
                    RequestEmployee.EmployeeNameAlternate2 = Employee.EmployeeName2Alternate
                    RequestEmployee.EmployeeNameAlternate3 = Employee.EmployeeName3Alternate
                    RequestEmployee.EmployeeNameAlternate4 = Employee.EmployeeName4Alternate
                    RequestEmployee.GenderCode = Employee.GenderCode
                    ' Each lookup name is read through its navigation property only when the
                    ' matching code is set, so an employee without a gender code leaves GenderName
                    ' empty instead of touching a missing Gender record; the same pattern repeats
                    ' for religion, salutation, ticket class, sector, medical insurance class and
                    ' contract.
                    If Employee.GenderCode IsNot Nothing Then
                        RequestEmployee.GenderName = Employee.Gender.GenderName
                        RequestEmployee.GenderNameAlternate = Employee.Gender.GenderNameAlternate
                    End If
                    RequestEmployee.ReligionCode = Employee.ReligionCode
                    If Employee.ReligionCode IsNot Nothing Then
                        RequestEmployee.ReligionName = Employee.Religion.ReligionName
                        RequestEmployee.ReligionNameAlternate = Employee.Religion.ReligionNameAlternate
                    End If
                    RequestEmployee.MaritalStateCode = Employee.MaritalStateCode
                    ' The marital-state wording depends on gender: with GenderCode "F" the F forms
                    ' are used, with "M" the M forms. Any other gender code, or none, leaves both
                    ' names empty even when MaritalStateCode is set, while the code itself is
                    ' still copied.
                    If Employee.MaritalStateCode IsNot Nothing AndAlso Employee.GenderCode = "F" Then
                        RequestEmployee.MaritalStateName = Employee.MaritalState.MaritalStateNameF
                        RequestEmployee.MaritalStateNameAlternate = Employee.MaritalState.MaritalStateNameAlternateF
                    ElseIf Employee.MaritalStateCode IsNot Nothing AndAlso Employee.GenderCode = "M" Then
                        RequestEmployee.MaritalStateName = Employee.MaritalState.MaritalStateNameM
                        RequestEmployee.MaritalStateNameAlternate = Employee.MaritalState.MaritalStateNameAlternateM
                    End If
                    RequestEmployee.SalutationCode = Employee.SalutationCode
                    If Employee.SalutationCode IsNot Nothing Then
                        RequestEmployee.SalutationName = Employee.Salutation.SalutationName
                        RequestEmployee.SalutationNameAlternate = Employee.Salutation.SalutationNameAlternate
                    End If
                    RequestEmployee.TicketClassCode = Employee.TicketClassCode
                    If Employee.TicketClassCode IsNot Nothing Then
                        RequestEmployee.TicketClassName = Employee.TicketClass.ClassName
                        RequestEmployee.TicketClassNameAlternate = Employee.TicketClass.ClassNameAlternate
                    End If
                    ' Nullable counts become 0 instead of Nothing; an employee with no
                    ' MonthsPerTicketEntitlement shows 0 on the report.
                    RequestEmployee.MonthsPerTicketEntitlement = If(Employee.MonthsPerTicketEntitlement Is Nothing, 0, Employee.MonthsPerTicketEntitlement)
                    RequestEmployee.TicketSectorCode = Employee.TicketSectorCode
                    If Employee.TicketSectorCode IsNot Nothing Then
                        RequestEmployee.TicketSectorName = Employee.TicketSector.SectorName
                        RequestEmployee.TicketSectorNameAlternate = Employee.TicketSector.SectorNameAlternate
                    End If
                    RequestEmployee.MIClassCode = Employee.MIClassCode
                    If Employee.MIClassCode IsNot Nothing Then
                        RequestEmployee.MIClassName = Employee.MIClass.MIClassName
                        RequestEmployee.MIClassNameAlternate = Employee.MIClass.MIClassNameAlternate
                    End If
                    RequestEmployee.ContractCode = Employee.ContractCode
                    RequestEmployee.ContractComments = Employee.ContractComments
                    RequestEmployee.ContractReference = Employee.ContractReference
                    RequestEmployee.ContractStartDate = Employee.ContractStartDate
                    RequestEmployee.ContractEndDate = Employee.ContractEndDate
                    If Employee.ContractCode IsNot Nothing Then
                        RequestEmployee.ContractName = Employee.ContractType.ContractName
                        RequestEmployee.ContractNameAlternate = Employee.ContractType.ContractNameAlternate
                    End If
                    RequestEmployee.MIMember = Employee.MIMember
                    RequestEmployee.MINumber = Employee.MINumber
                    RequestEmployee.BloodTypeCode = Employee.BloodTypeCode
                    RequestEmployee.SCPoints = Employee.SCPoints
                    RequestEmployee.Address = Employee.Address
                    RequestEmployee.AddressAlternate = Employee.AddressAlternate
                    RequestEmployee.POBox = Employee.POBox
                    RequestEmployee.PostalCode = Employee.PostalCode
                    RequestEmployee.HomePhone = Employee.HomePhone
                    RequestEmployee.Email = Employee.Email
                    RequestEmployee.SSMember = Employee.SSMember
                    RequestEmployee.SSNumber = Employee.SSNumber
                    ' A missing social security salary is reported as 0, not as a blank.
                    RequestEmployee.SSSalary = If(Employee.SSSalary Is Nothing, 0, Employee.SSSalary)
                    RequestEmployee.MobileNumber = Employee.MobileNumber
                    RequestEmployee.MontherName = Employee.MotherName
                    RequestEmployee.OriginTown = Employee.OriginTown
                    ' Off days default to 0 when unset: with OffDay1 Nothing and OffDay2 set, the
                    ' row gets 0 and the stored value respectively.
                    RequestEmployee.OffDay1 = If(Employee.OffDay1 Is Nothing, 0, Employee.OffDay1)
                    RequestEmployee.OffDay2 = If(Employee.OffDay2 Is Nothing, 0, Employee.OffDay2)
                    RequestEmployee.OffDaysPerMonth = If(Employee.OffDaysPerMonth Is Nothing, 0, Employee.OffDaysPerMonth)
                    RequestEmployee.DICover = Employee.DICover
                    RequestEmployee.OICover = Employee.OICover
                    RequestEmployee.CorporateStartDate = Employee.CorporateStartDate
                    RequestEmployee.IndemnityStartDate = Employee.IndemnityStartDate
                End If
                ' Added unconditionally, so the row count always equals the number of workflow
                ' requests iterated.
                Requests.Add(RequestEmployee)
            Next
        End Sub

        ''' <summary>
        ''' Builds the signature list for both the requesting employees and the signees, with admin
        ''' units resolved the same way as in the request rows.
        ''' </summary>
        Function GetEmployeeSignatureDetailsDataSource() As List(Of Views.BuiltIn.HR.EmployeeSignature)
            Dim RequestEmployees As IQueryable(Of Employee) = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim Occupations As IQueryable(Of Occupation) = ST.GetOccupations(ClusterCode, PropertyCode)
            ' Combines the requester and signee filters; Distinct collapses an employee who
            ' appears in both, so such a person is not listed twice.
            Dim EmployeeSignatures As List(Of Views.BuiltIn.HR.EmployeeSignature) = GetEmployeeSignature(RequestEmployees, Occupations, RequestFilterView.Union(SigneeFilterView).Distinct).ToList
            ' Fills the unit levels on the signature list after it has been materialised, matching
            ' how the request rows are treated.
            ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, EmployeeSignatures)
            Return EmployeeSignatures
        End Function
        ''' <summary>
        ''' Gives one row per recurring property allowance for each filtered employee. It rebuilds
        ''' the employee details itself instead of reusing those from FillNewHireRequestDetails, and
        ''' the admin-unit step is not applied to this copy.
        ''' </summary>
        Function GetEmployeePropertyAllowanceDataSource() As List(Of Views.BuiltIn.Workflow.NewHire.EmployeePropertyAllowance)
            Dim EmployeePropertyAllowances As New List(Of Views.BuiltIn.Workflow.NewHire.EmployeePropertyAllowance)

            Dim RequestEmployees As IQueryable(Of Employee) = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim Occupations As IQueryable(Of Occupation) = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim Grades As IQueryable(Of Grade) = ST.GetGrades(ClusterCode, PropertyCode)
            ' Filtered by RequestFilterView, so only employees tied to the selected requests are
            ' looked up.
            Dim EmployeeDetails As List(Of Views.BuiltIn.HR.Employee) = GetEmployeeBasicDetails(RequestEmployees, Occupations, Grades, RequestFilterView).ToList

            Dim EmployeeRecurringAllowances As List(Of Entities.Extensions.Views.Payroll.Calculation.EmployeeRecurringAllowance)
            Dim Allowance As Allowance
            Dim EmployeePropertyAllowance As Views.BuiltIn.Workflow.NewHire.EmployeePropertyAllowance
            For Each EmployeeDetail In EmployeeDetails
                ' The allowance view is keyed by the employee's unit, occupation and grade as well
                ' as the employee number; an employee with three recurring allowances here yields
                ' three rows, and one with none yields no row.
                EmployeeRecurringAllowances = PR.GetEmployeePropertyAllowancesView(EmployeeDetail.ClusterCode, EmployeeDetail.PropertyCode, EmployeeDetail.EmployeeNumber, EmployeeDetail.EmployeeUnitID, EmployeeDetail.OccupationCode, EmployeeDetail.GradeCode)
                For Each EmployeeRecurringAllowance In EmployeeRecurringAllowances
                    EmployeePropertyAllowance = New Views.BuiltIn.Workflow.NewHire.EmployeePropertyAllowance
                    EmployeePropertyAllowance.ClusterCode = EmployeeRecurringAllowance.ClusterCode
                    EmployeePropertyAllowance.PropertyCode = EmployeeRecurringAllowance.PropertyCode
                    EmployeePropertyAllowance.EmployeeNumber = EmployeeRecurringAllowance.EmployeeNumber
                    EmployeePropertyAllowance.AllowanceCode = EmployeeRecurringAllowance.AllowanceCode
                    EmployeePropertyAllowance.AllowanceAmount = EmployeeRecurringAllowance.AllowanceAmount

                    ' Without an allowance code the name lookup is skipped, so AllowanceName,
                    ' AllowanceNameAlternate and Inkind keep their defaults.
                    If EmployeePropertyAllowance.AllowanceCode IsNot Nothing Then
                        Allowance = ST.GetAllowance(EmployeeRecurringAllowance.ClusterCode, EmployeeRecurringAllowance.PropertyCode, EmployeeRecurringAllowance.AllowanceCode)
                        ' An allowance code that no longer resolves also leaves the names empty,
                        ' but the row keeps its code and amount.
                        If Allowance IsNot Nothing Then
                            EmployeePropertyAllowance.AllowanceName = Allowance.AllowanceName
                            EmployeePropertyAllowance.AllowanceNameAlternate = Allowance.AllowanceNameAlternate
                            EmployeePropertyAllowance.Inkind = Allowance.Inkind
                        End If
                    End If

                    ' Every recurring allowance row is kept, even when its name could not be
                    ' found.
                    EmployeePropertyAllowances.Add(EmployeePropertyAllowance)
                Next
            Next
            Return EmployeePropertyAllowances
        End Function
        ''' <summary>
        ''' Always returns a list with exactly one item, so the property header section has a row to
        ''' bind to.
        ''' </summary>
        Function GetPropertyDataSource() As List(Of Views.BuiltIn.General.Property)
            Dim LocalProperty As Entities.Property = ST.GetProperty(ClusterCode, PropertyCode)
            Dim Property_ As New Views.BuiltIn.General.Property

            ' When the property cannot be found the single item stays blank rather than being left
            ' out.
            If LocalProperty IsNot Nothing Then
                Property_.ClusterCode = LocalProperty.ClusterCode
                Property_.PropertyCode = LocalProperty.PropertyCode
                Property_.PropertyName = LocalProperty.PropertyName
                Property_.PropertyNameAlternate = LocalProperty.PropertyNameAlternate
                Property_.PropertyPOBox = LocalProperty.PropertyPOBox
                Property_.PropertyPhone = LocalProperty.PropertyPhone
                Property_.PropertyMobile = LocalProperty.PropertyMobile
                Property_.PropertyAddress = LocalProperty.PropertyAddress
                Property_.PropertyAddressAlternate = LocalProperty.PropertyAddressAlternate
                Property_.SocialSecurityPropertyNumber = LocalProperty.SocialSecurityPropertyNumber
                Property_.SocialSecurityPropertyName = LocalProperty.SocialSecurityPropertyName
                Property_.PropertyIncomeTaxNumber = LocalProperty.PropertyIncomeTaxNumber
            End If
            ' Wrapped in a list because the data source entries are lists, even for this single
            ' header record.
            Dim Properties As New List(Of Views.BuiltIn.General.Property)
            Properties.Add(Property_)
            Return Properties
        End Function
        ''' <summary>
        ''' Lists bank accounts only for employees in the request filter, one row per matching bank
        ''' record.
        ''' </summary>
        Function GetEmployeeBanksDataSource() As List(Of Views.BuiltIn.Workflow.NewHire.EmployeeBank)
            Dim EmployeeBanks As IQueryable(Of Views.BuiltIn.Workflow.NewHire.EmployeeBank)
            Dim EmployeesBanks As IQueryable(Of EmployeeBank) = GetEmployeeBanks(DataContext, ClusterCode, PropertyCode)
            ' The three-part key join keeps a bank record only when cluster, property and employee
            ' number all match a filter row; an employee with two accounts gives two rows, and an
            ' employee listed twice in the filter view would give each account twice.
            EmployeeBanks = From EmployeeBank In EmployeesBanks
                            Join Filter In RequestFilterView On EmployeeBank.ClusterCode Equals Filter.ClusterCode And EmployeeBank.PropertyCode Equals Filter.PropertyCode And EmployeeBank.EmployeeNumber Equals Filter.EmployeeNumber
                            Select New Views.BuiltIn.Workflow.NewHire.EmployeeBank With {.ClusterCode = EmployeeBank.ClusterCode, .PropertyCode = EmployeeBank.PropertyCode, .EmployeeNumber = EmployeeBank.EmployeeNumber, .BankBranchCode = EmployeeBank.BankBranchCode _
                                                                                         , .BankBranchName = If(EmployeeBank.BankBranchCode IsNot Nothing, EmployeeBank.BankBranch.BankBranchName, Nothing), .BankBranchNameAlternate = If(EmployeeBank.BankBranchCode IsNot Nothing, EmployeeBank.BankBranch.BankBranchNameAlternate, Nothing), .BankAccountNumber = EmployeeBank.BankAccountNumber, .IBAN = EmployeeBank.IBAN _
                                                                                         , .TransferAmount = If(EmployeeBank.TransferAmount IsNot Nothing, EmployeeBank.TransferAmount, 0)}
            ' The query is deferred until ToList runs it; branch names are Nothing when no branch
            ' code exists, and a missing TransferAmount becomes 0.
            Return EmployeeBanks.ToList
        End Function
        ''' <summary>
        ''' Returns the stored layout for the new-hire request report as a byte array.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.NewHireRequest)
        End Function

        ''' <summary>
        ''' Uses the new-hire request title with no detail part appended.
        ''' </summary>
        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.NewHireRequest, MainTitleDetailPartEnum.None)
            End Get
        End Property

        ''' <summary>
        ''' No first subtitle is shown for this report.
        ''' </summary>
        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Lists one data set name, taken from the type name of the request-row view, "Employee".
        ''' </summary>
        Public Overrides ReadOnly Property DataSetNames() As List(Of String)
            Get
                Dim LocalDataSetNames As New List(Of String)
                ' An instance is created only to read its type name; none of its values are used.
                Dim EmployeeDataSet As New Views.BuiltIn.Workflow.NewHire.Employee
                LocalDataSetNames.Add(EmployeeDataSet.GetType.Name)
                Return LocalDataSetNames
            End Get
        End Property
        ''' <summary>
        ''' Describes the same data as named custom sources. Request-based sources receive
        ''' RequestIDList, employee-based sources receive a filter view, and the property source has
        ''' neither.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomDatasource As System.Collections.Generic.List(Of CustomReport.DataSource.Base.Base)
            Get
                Dim DatasourceList As New List(Of CustomReport.DataSource.Base.Base)
                ' The request rows are filtered by the request employees, as in
                ' FillNewHireRequestDetails.
                Dim RequestEmployee As New CustomReport.DataSource.WFRequest.NewHireRequest(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList) With {.FilterView = RequestFilterView}
                Dim RequestSignatures As New CustomReport.DataSource.WFRequest.RequestSignatures(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
                ' Uses the same requester-plus-signee union with Distinct as
                ' GetEmployeeSignatureDetailsDataSource, so both paths list the same people.
                Dim EmployeeSignature As New CustomReport.DataSource.EmployeeSignature(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon) With {.FilterView = RequestFilterView.Union(SigneeFilterView).Distinct}
                ' Vacation entitlement, dependants, both allowance sources and banks all share
                ' GetFilterView(True) instead of the request filter view.
                Dim EmployeeVacationEntitlement As New CustomReport.DataSource.EmployeeVacationEntitlement(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon) With {.FilterView = GetFilterView(True)}
                Dim EmployeeDependant As New CustomReport.DataSource.EmployeeDependant(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon) With {.FilterView = GetFilterView(True)}
                Dim EmployeeProfileAllowance As New CustomReport.DataSource.EmployeeProfileAllowance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon) With {.FilterView = GetFilterView(True)}
                Dim EmployeePropertyAllowance As New CustomReport.DataSource.EmployeePropertyAllowance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon) With {.FilterView = GetFilterView(True)}
                Dim EmployeeBank As New CustomReport.DataSource.EmployeeBank(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon) With {.FilterView = GetFilterView(True)}
                Dim CustomProperty As New CustomReport.DataSource.Property(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)

                ' The add order here differs from the construction order above: profile and
                ' property allowances come before dependants.
                DatasourceList.Add(RequestEmployee)
                DatasourceList.Add(RequestSignatures)
                DatasourceList.Add(EmployeeSignature)
                DatasourceList.Add(EmployeeVacationEntitlement)
                DatasourceList.Add(EmployeeProfileAllowance)
                DatasourceList.Add(EmployeePropertyAllowance)
                DatasourceList.Add(EmployeeDependant)
                DatasourceList.Add(EmployeeBank)
                DatasourceList.Add(CustomProperty)
                Return DatasourceList
            End Get
        End Property
        ''' <summary>
        ''' Links the custom sources by name and key columns. Request signatures are matched to
        ''' request rows on workflow-request keys and to signers on employee keys, and most
        ''' employee-level lists hang off "Employee" by employee keys.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomRelationList As System.Collections.Generic.List(Of CustomReport.DataSource.Base.Relation)
            Get
                Dim RelationList As New List(Of CustomReport.DataSource.Base.Relation)

                ' "Employee" matches the type name that DataSetNames reports for the request row,
                ' so renaming that view type changes the name these relations refer to.
                RelationList.Add(New Relation With {.ParentName = "Employee", .ParentColumns = Relation.GetWFRequestKeyColumns, .ChildName = "RequestSignatures", .ChildColumns = Relation.GetWFRequestKeyColumns})
                RelationList.Add(New Relation With {.ParentName = "EmployeeSignature", .ParentColumns = Relation.GetEmployeeKeyColumns, .ChildName = "RequestSignatures", .ChildColumns = Relation.GetEmployeeKeyColumns})
                ' The signature list is also the parent of the request rows, so a requester's
                ' signature details can be reached from the request row through the employee keys.
                RelationList.Add(New Relation With {.ParentName = "EmployeeSignature", .ParentColumns = Relation.GetEmployeeKeyColumns, .ChildName = "Employee", .ChildColumns = Relation.GetEmployeeKeyColumns})
                RelationList.Add(New Relation With {.ParentName = "Employee", .ParentColumns = Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeProfileAllowance", .ChildColumns = Relation.GetEmployeeKeyColumns})
                ' Unlike the other employee-level children, property allowances are joined to the
                ' request rows on workflow-request key columns.
                RelationList.Add(New Relation With {.ParentName = "Employee", .ParentColumns = Relation.GetWFRequestKeyColumns, .ChildName = "EmployeePropertyAllowance", .ChildColumns = Relation.GetWFRequestKeyColumns})
                RelationList.Add(New Relation With {.ParentName = "Employee", .ParentColumns = Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeVacationEntitlement", .ChildColumns = Relation.GetEmployeeKeyColumns})
                RelationList.Add(New Relation With {.ParentName = "Employee", .ParentColumns = Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeDependant", .ChildColumns = Relation.GetEmployeeKeyColumns})
                RelationList.Add(New Relation With {.ParentName = "Employee", .ParentColumns = Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeBank", .ChildColumns = Relation.GetEmployeeKeyColumns})
                ' The property source is the parent of the request rows, joined on the employee
                ' key columns.
                RelationList.Add(New Relation With {.ParentName = "PropertyView", .ParentColumns = Relation.GetEmployeeKeyColumns, .ChildName = "Employee", .ChildColumns = Relation.GetEmployeeKeyColumns})
                Return RelationList
            End Get
        End Property
    End Class
End Namespace
