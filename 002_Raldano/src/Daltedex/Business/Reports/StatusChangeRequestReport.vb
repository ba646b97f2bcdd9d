' Builds the status change request report from the workflow requests of this report's request
' type. getDatasource checks the filters, then FillStatusChangeRequestDetails turns each request's
' stored details into one flat row of old and new values, with names looked up through ST and HR.
' That list is returned with the custom fields, signatures, employee, signature and property lists
' in a fixed order. The custom report path builds a separate set of data source objects, scoped by
' RequestIDList and the filter views, and GetCustomRelationList joins them by key columns.
' LoadReport, the titles and DataSetNames describe the report layout that uses this data.
Imports System.Runtime.CompilerServices
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn.HR
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn.Workflow
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource.WFRequest
Namespace Daltedex.Business.Reports
''' <summary>
''' All query state (ClusterCode, PropertyCode, ST, HR, the filter views and RequestIDList) comes
''' from WFRequestReportBase. This class adds only the mapping to StatusChangeRequest rows and the
''' lists of sources and relations.
''' </summary>
Public Class StatusChangeRequestReport
    Inherits WFRequestReportBase

    ''' <summary>
    ''' Passes both arguments to the base constructor unchanged and adds no setup of its own.
    ''' </summary>
    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

#Region "Public Properties"
#Region "Overrides"
    ''' <summary>
    ''' Emptied by getDatasource before FillStatusChangeRequestDetails appends to it.
    ''' </summary>
    Private Property Requests As List(Of StatusChangeRequest) = New List(Of StatusChangeRequest)
    ''' <summary>
    ''' Passed on as the second data source. Nothing in this class adds items to it, so it goes out
    ''' as it was built.
    ''' </summary>
    Private Property RequestCustomFields As List(Of CustomField) = New List(Of CustomField)

    Public Overrides ReadOnly Property RequestType As Constants.RequestTypesEnum
        Get
            ' The integer literal converts implicitly to the enum member with the same underlying
            ' value.
            Return 2
        End Get
    End Property

    Public Overrides ReadOnly Property ReportID As Constants.ReportType
        Get
            ' The integer literal converts implicitly to the ReportType member with the same
            ' underlying value.
            Return 150
        End Get
    End Property

    ''' <summary>
    ''' Returns six lists whose positions follow the Add calls below: request rows, custom fields,
    ''' signatures, employee details, signee details, then property.
    ''' </summary>
    Public Overrides Function getDatasource() As List(Of IEnumerable)
        ' Throws before any query runs when the filters are invalid, so a partial data set is
        ' never returned.
        If Not ValidFilters Then Throw New ReportException
        Dim datasources = New List(Of IEnumerable)
        'Define  Data Source
        Requests = New List(Of StatusChangeRequest)
        ' Requests was just replaced with an empty list because this method only appends. Without
        ' the reset, a second getDatasource call would return the rows of the earlier run twice.
        FillStatusChangeRequestDetails()
        datasources.Add(Requests)
        datasources.Add(RequestCustomFields)
        ' RequestSignatures is inherited and is added as the base class holds it.
        datasources.Add(RequestSignatures)
        ' Each of these helpers queries the employees again on every call. Nothing is cached
        ' between calls.
        datasources.Add(GetEmployeeBasicDetailsDataSource)
        datasources.Add(GetEmployeeSignatureDetailsDataSource)
        datasources.Add(GetPropertyDataSource(ST, ClusterCode, PropertyCode))
        Return datasources
    End Function

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property
#End Region
#End Region

#Region "Public Function"
    ''' <summary>
    ''' Appends one StatusChangeRequest row per workflow request to Requests and never clears it.
    ''' When called outside getDatasource, the rows add to any that are already there. Codes are
    ''' copied even when a lookup finds nothing, so a row can hold a code with empty names.
    ''' </summary>
    Public Sub FillStatusChangeRequestDetails()
        ' ToList reads the request sequence into a list once, before the loop starts its
        ' per-request lookups.
        For Each WFRequest In WFRequestEntitiesByType.ToList
            Dim RequestTimeOffRequestDetails = New StatesChangeRequest
            ' The request's stored details are parsed into a StatesChangeRequest, and every old
            ' and new value below is read from that object.
            RequestTimeOffRequestDetails.FillDetails(WFRequest.RequestDetails)
            Dim ReaguestView = New StatusChangeRequest
            ReaguestView.ClusterCode = WFRequest.ClusterCode
            ReaguestView.PropertyCode = WFRequest.PropertyCode
            ReaguestView.EmployeeNumber = WFRequest.EmployeeNumber
            ReaguestView.RequestID = WFRequest.RequestID
            ReaguestView.Description = RequestTimeOffRequestDetails.Description
            ReaguestView.MovmentDate = RequestTimeOffRequestDetails.MovmentDate

            'Mangement
            ReaguestView.Level3UnitIDOld = RequestTimeOffRequestDetails.AdminUnitUnitIDOld
            ' A unit ID of 0 means no unit, so no lookup is made and all three levels stay unset.
            ' Lookups here use the report's ClusterCode and PropertyCode, not the codes copied
            ' from the request.
            If ReaguestView.Level3UnitIDOld <> 0 Then
                Dim Level3UnitOld = ST.GetAdminUnit(ClusterCode, PropertyCode, ReaguestView.Level3UnitIDOld)
                If Level3UnitOld IsNot Nothing Then
                    ReaguestView.Level3UnitNameOld = Level3UnitOld.UnitName
                    ReaguestView.Level3UnitNameAlternateOld = Level3UnitOld.UnitNameAlternate
                    ' Walks up at most two parents. For example, unit 45 with parent 12, whose
                    ' parent is 3, gives Level3 45, Level2 12 and Level1 3. A missing parent ID
                    ' stops the walk, and the higher levels stay unset.
                    If Level3UnitOld.ParentUnitID IsNot Nothing Then
                        ReaguestView.Level2UnitIDOld = Level3UnitOld.ParentUnitID
                        ' Reads ParentUnit directly once ParentUnitID is set, so the unit returned
                        ' by GetAdminUnit must have its parent chain loaded.
                        ReaguestView.Level2UnitNameOld = Level3UnitOld.ParentUnit.UnitName
                        ReaguestView.Level2UnitNameAlternateOld = Level3UnitOld.ParentUnit.UnitNameAlternate
                        If Level3UnitOld.ParentUnit.ParentUnitID IsNot Nothing Then
                            ReaguestView.Level1UnitIDOld = Level3UnitOld.ParentUnit.ParentUnitID
                            ReaguestView.Level1UnitNameOld = Level3UnitOld.ParentUnit.ParentUnit.UnitName
                            ReaguestView.Level1UnitNameAlternateOld = Level3UnitOld.ParentUnit.ParentUnit.UnitNameAlternate
                        End If
                    End If
                End If
            End If
            ' The same three-level walk as for the old unit, applied to the requested unit.
            ReaguestView.Level3UnitIDNew = RequestTimeOffRequestDetails.AdminUnitUnitIDNew
            If ReaguestView.Level3UnitIDNew <> 0 Then
                Dim Level3UnitNew = ST.GetAdminUnit(ClusterCode, PropertyCode, ReaguestView.Level3UnitIDNew)
                If Level3UnitNew IsNot Nothing Then
                    ReaguestView.Level3UnitNameNew = Level3UnitNew.UnitName
                    ReaguestView.Level3UnitNameAlternateNew = Level3UnitNew.UnitNameAlternate
                    If Level3UnitNew.ParentUnitID IsNot Nothing Then
                        ReaguestView.Level2UnitIDNew = Level3UnitNew.ParentUnitID
                        ReaguestView.Level2UnitNameNew = Level3UnitNew.ParentUnit.UnitName
                        ReaguestView.Level2UnitNameAlternateNew = Level3UnitNew.ParentUnit.UnitNameAlternate
                        If Level3UnitNew.ParentUnit.ParentUnitID IsNot Nothing Then
                            ReaguestView.Level1UnitIDNew = Level3UnitNew.ParentUnit.ParentUnitID
                            ReaguestView.Level1UnitNameNew = Level3UnitNew.ParentUnit.ParentUnit.UnitName
                            ReaguestView.Level1UnitNameAlternateNew = Level3UnitNew.ParentUnit.ParentUnit.UnitNameAlternate
                        End If
                    End If
                End If
            End If

            'Occupation 
            ReaguestView.OccupationCodeOld = RequestTimeOffRequestDetails.OccupationCodeOld
            ' A Nothing code skips the lookup. A code with no matching occupation keeps the code
            ' and leaves both names empty.
            If ReaguestView.OccupationCodeOld IsNot Nothing Then
                Dim Occupation = ST.GetOccupation(ClusterCode, PropertyCode, ReaguestView.OccupationCodeOld)
                If Occupation IsNot Nothing Then
                    ReaguestView.OccupationNameOld = Occupation.OccupationName
                    ReaguestView.OccupationNameAlternateOld = Occupation.OccupationNameAlternate
                End If
            End If
            ' The new-occupation members on both classes use the spelling "Occupatation", which
            ' differs from the old ones.
            ReaguestView.OccupatationCodeNew = RequestTimeOffRequestDetails.OccupatationCodeNew
            If ReaguestView.OccupatationCodeNew IsNot Nothing Then
                Dim Occupation = ST.GetOccupation(ClusterCode, PropertyCode, ReaguestView.OccupatationCodeNew)
                If Occupation IsNot Nothing Then
                    ReaguestView.OccupatationNameNew = Occupation.OccupationName
                    ReaguestView.OccupatationNameAlternateNew = Occupation.OccupationNameAlternate
                End If
            End If

            'Grade 
            ReaguestView.GradeCodeOld = RequestTimeOffRequestDetails.GradeCodeOld
            ' Same rule as for occupation: a Nothing code skips the lookup, and an unknown code
            ' keeps the code with empty names.
            If ReaguestView.GradeCodeOld IsNot Nothing Then
                Dim Grade = ST.GetGrade(ClusterCode, PropertyCode, ReaguestView.GradeCodeOld)
                If Grade IsNot Nothing Then
                    ReaguestView.GradeNameOld = Grade.GradeName
                    ReaguestView.GradeNameAlternateOld = Grade.GradeNameAlternate
                End If
            End If
            ReaguestView.GradeCodeNew = RequestTimeOffRequestDetails.GradeCodeNew
            If ReaguestView.GradeCodeNew IsNot Nothing Then
                Dim Grade = ST.GetGrade(ClusterCode, PropertyCode, ReaguestView.GradeCodeNew)
                If Grade IsNot Nothing Then
                    ReaguestView.GradeNameNew = Grade.GradeName
                    ReaguestView.GradeNameAlternateNew = Grade.GradeNameAlternate
                End If
            End If

            'ContractMarital State 
            ReaguestView.ContractMaritalStatusCodeOld = RequestTimeOffRequestDetails.MaritalStatesCodeOld
            If ReaguestView.ContractMaritalStatusCodeOld IsNot Nothing Then
                ' Unlike the other lookups, the marital state is looked up by cluster only,
                ' without the property code.
                Dim ContractMaritalStatusOld = ST.GetMaritalState(ClusterCode, ReaguestView.ContractMaritalStatusCodeOld)
                ' Only gender "F" or "M" picks a name; any other code, or none (also when the
                ' employee is not found), keeps the marital code but leaves both names empty.
                Dim Gender = ST.GetEmployee(ClusterCode, PropertyCode, ReaguestView.EmployeeNumber)?.GenderCode
                If ContractMaritalStatusOld IsNot Nothing AndAlso Gender IsNot Nothing AndAlso Gender = "F" Then
                    ReaguestView.ContractMaritalStatusNameOld = ContractMaritalStatusOld.MaritalStateNameF
                    ReaguestView.ContractMaritalStatusNameAlternateOld = ContractMaritalStatusOld.MaritalStateNameAlternateF
                ElseIf ContractMaritalStatusOld IsNot Nothing AndAlso Gender IsNot Nothing AndAlso Gender = "M" Then
                    ReaguestView.ContractMaritalStatusNameOld = ContractMaritalStatusOld.MaritalStateNameM
                    ReaguestView.ContractMaritalStatusNameAlternateOld = ContractMaritalStatusOld.MaritalStateNameAlternateM
                End If
            End If
            ' The new status repeats the employee lookup, so gender is fetched a second time for
            ' the same employee.
            ReaguestView.ContractMaritalStatusCodeNew = RequestTimeOffRequestDetails.MaritalStatesCodeNew
            If ReaguestView.ContractMaritalStatusCodeNew IsNot Nothing Then
                Dim ContractMaritalStatusNew = ST.GetMaritalState(ClusterCode, ReaguestView.ContractMaritalStatusCodeNew)
                ' Same gender rule as for the old status: only "F" or "M" fills the names.
                Dim Gender = ST.GetEmployee(ClusterCode, PropertyCode, ReaguestView.EmployeeNumber)?.GenderCode
                If ContractMaritalStatusNew IsNot Nothing AndAlso Gender IsNot Nothing AndAlso Gender = "F" Then
                    ReaguestView.ContractMaritalStatusNameNew = ContractMaritalStatusNew.MaritalStateNameF
                    ReaguestView.ContractMaritalStatusNameAlternateNew = ContractMaritalStatusNew.MaritalStateNameAlternateF
                ElseIf ContractMaritalStatusNew IsNot Nothing AndAlso Gender IsNot Nothing AndAlso Gender = "M" Then
                    ReaguestView.ContractMaritalStatusNameNew = ContractMaritalStatusNew.MaritalStateNameM
                    ReaguestView.ContractMaritalStatusNameAlternateNew = ContractMaritalStatusNew.MaritalStateNameAlternateM
                End If
            End If

            'Compensation 

            'BasicSalary
            ReaguestView.BasicSalaryOld = RequestTimeOffRequestDetails.SalarOld
            ' The old salary and the change amount are copied as given. No new salary is worked
            ' out here.
            ReaguestView.SalaryChangeAmount = RequestTimeOffRequestDetails.SalaryChangeAmount

            'Service Charge
            ReaguestView.ServiceChargeTypeOld = RequestTimeOffRequestDetails.SCTypeOld
            ' The stored value is a string. Nothing, empty or whitespace becomes 0, and any other
            ' text goes through CType to Decimal using the current culture. For example, "  "
            ' gives 0 and "150.5" gives 150.5. Text that is not numeric throws
            ' InvalidCastException, which ends the whole fill.
            ReaguestView.ServiceChargeValueOld = CType(If(String.IsNullOrWhiteSpace(RequestTimeOffRequestDetails.SCValueOld), 0, RequestTimeOffRequestDetails.SCValueOld), Decimal)
            ReaguestView.ServiceChargeTypeNew = RequestTimeOffRequestDetails.SCTypeNew
            ' Same string-to-Decimal rule as for the old service charge value.
            ReaguestView.ServiceChargeValueNew = CType(If(String.IsNullOrWhiteSpace(RequestTimeOffRequestDetails.SCValueNew), 0, RequestTimeOffRequestDetails.SCValueNew), Decimal)


            'Ticket 
            ReaguestView.TicketClassCodeOld = RequestTimeOffRequestDetails.TicketClassCodeOld
            ' Ticket class codes follow the occupation pattern: Nothing skips the lookup, and an
            ' unknown code leaves the names empty.
            If ReaguestView.TicketClassCodeOld IsNot Nothing Then
                Dim TicketClass = ST.GetTicketClass(ClusterCode, PropertyCode, ReaguestView.TicketClassCodeOld)
                If TicketClass IsNot Nothing Then
                    ReaguestView.TicketClassNameOld = TicketClass.ClassName
                    ReaguestView.TicketClassNameAlternateOld = TicketClass.ClassNameAlternate
                End If
            End If
            ReaguestView.TicketClassCodeNew = RequestTimeOffRequestDetails.TicketClassCodeNew
            If ReaguestView.TicketClassCodeNew IsNot Nothing Then
                Dim TicketClass = ST.GetTicketClass(ClusterCode, PropertyCode, ReaguestView.TicketClassCodeNew)
                If TicketClass IsNot Nothing Then
                    ReaguestView.TicketClassNameNew = TicketClass.ClassName
                    ReaguestView.TicketClassNameAlternateNew = TicketClass.ClassNameAlternate
                End If
            End If

            ' Ticket sector codes follow the same pattern, using ST.GetTicketSector.
            ReaguestView.TicketSectorCodeOld = RequestTimeOffRequestDetails.TicketSectorCodeOld
            If ReaguestView.TicketSectorCodeOld IsNot Nothing Then
                Dim TicketSector = ST.GetTicketSector(ClusterCode, PropertyCode, ReaguestView.TicketSectorCodeOld)
                If TicketSector IsNot Nothing Then
                    ReaguestView.TicketSectorNameOld = TicketSector.SectorName
                    ReaguestView.TicketSectorNameAlternateOld = TicketSector.SectorNameAlternate
                End If
            End If
            ReaguestView.TicketSectorCodeNew = RequestTimeOffRequestDetails.TicketSectorCodeNew
            If ReaguestView.TicketSectorCodeNew IsNot Nothing Then
                Dim TicketSector = ST.GetTicketSector(ClusterCode, PropertyCode, ReaguestView.TicketSectorCodeNew)
                If TicketSector IsNot Nothing Then
                    ReaguestView.TicketSectorNameNew = TicketSector.SectorName
                    ReaguestView.TicketSectorNameAlternateNew = TicketSector.SectorNameAlternate
                End If
            End If


            'EligibleForBonus
            ReaguestView.EligibleForBonusOld = RequestTimeOffRequestDetails.EligibilityOld
            ' The bonus eligibility values are copied without any lookup or conversion.
            ReaguestView.EligibleForBonusNew = RequestTimeOffRequestDetails.EligibilityNew

            'OverTimeEligibility
            ReaguestView.OverTimeEligibilityOld = RequestTimeOffRequestDetails.OverTimeEligibilityOld
            ' The overtime eligibility values are copied without any lookup or conversion.
            ReaguestView.OverTimeEligibilityNew = RequestTimeOffRequestDetails.OverTimeEligibilityNew

            ' Sorts the employee's movement increases by StartDate, newest first, and takes the
            ' first, which is the latest start date. With no increases, FirstOrDefault yields the
            ' default of StartDate's type. The employee number comes from the parsed details, not
            ' from the workflow request.
            ReaguestView.LastIncreaseDate = HR.GetEmployeeMovementIncreases(ClusterCode, PropertyCode, RequestTimeOffRequestDetails.EmployeeNumber).OrderByDescending(Function(x) x.StartDate).Select(Function(x) x.StartDate).FirstOrDefault
            Requests.Add(ReaguestView)
        Next
    End Sub
    ''' <summary>
    ''' Loads the employees, occupations and grades, and keeps only the employees selected by
    ''' RequestFilterView.
    ''' </summary>
    Function GetEmployeeBasicDetailsDataSource() As List(Of Views.BuiltIn.HR.Employee)
        Dim Employees = HR.GetEmployees(ClusterCode, PropertyCode, True)
        Dim Occupations = ST.GetOccupations(ClusterCode, PropertyCode)
        Dim Grades = ST.GetGrades(ClusterCode, PropertyCode)
        ' ToList fixes the employee objects so that the admin-unit update on the next line changes
        ' the same instances this method returns. Without it, a lazy query could rebuild fresh
        ' objects.
        Dim EmployeesBasic = GetEmployeeBasicDetails(Employees, Occupations, Grades, RequestFilterView).ToList
        ' Fills the three admin-unit levels on each employee in the list in place.
        ApplyThreeLevelAdminUnitView(Me.ST, ClusterCode, PropertyCode, EmployeesBasic)
        Return EmployeesBasic
    End Function
    ''' <summary>
    ''' Builds the signature view for both the requesting employees and the signees.
    ''' </summary>
    Public Function GetEmployeeSignatureDetailsDataSource() As List(Of Views.BuiltIn.HR.EmployeeSignature)
        Dim Employees = HR.GetEmployees(ClusterCode, PropertyCode, True)
        Dim Occupations = ST.GetOccupations(ClusterCode, PropertyCode)
        ' The union of the request and signee filter views, with Distinct, drops repeated entries
        ' by default equality. An employee in both views is then passed once. Grades are not
        ' needed here, unlike the basic details.
        Dim EmployeesBasic = GetEmployeeSignature(Employees, Occupations, RequestFilterView.Union(SigneeFilterView).Distinct).ToList
        ApplyThreeLevelAdminUnitView(Me.ST, ClusterCode, PropertyCode, EmployeesBasic)
        Return EmployeesBasic
    End Function
#End Region


#Region "Base Report"
    ''' <summary>
    ''' Returns the stored report definition for StatusChangeRequest as bytes.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.StatusChangeRequest)
    End Function
    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' The main title carries no detail part.
            Return GetReportMainTitle(ReportEnum.StatusChangeRequest, MainTitleDetailPartEnum.None)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            ' No first subtitle is shown for this report.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Inside a VB property Get, assigning to the property name sets the return value. A new list
    ''' is therefore built on every read.
    ''' </summary>
    Public Overrides ReadOnly Property DataSetNames As System.Collections.Generic.List(Of String)
        Get
            DataSetNames = New List(Of String)
            Dim StatusChangeRequest As StatusChangeRequest = New StatusChangeRequest
            ' The single data set name is taken from the type of the row class, which keeps it the
            ' same as the name of the type of the items in Requests.
            DataSetNames.Add(StatusChangeRequest.GetType().Name)
            Return DataSetNames

        End Get
    End Property
#End Region

#Region "Custom Report"

    ''' <summary>
    ''' Builds ten sources, all sharing DataContext, the common variables and Lexicon. Seven are
    ''' limited to RequestIDList, while the employee, signature and property sources are not.
    ''' FilterView is set here on five of them; StatusChange, RequestSignatures, MovementTypeChange
    ''' and PropertyView get none.
    ''' </summary>
    Protected Overrides ReadOnly Property GetCustomDatasource() As List(Of CustomReport.DataSource.Base.Base)
        Get
            Dim Datasources As New List(Of CustomReport.DataSource.Base.Base)
            Dim StatusChangeRequest = New CustomReport.DataSource.WFRequest.StatusChange(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
            Dim RequestSignatures = New CustomReport.DataSource.WFRequest.RequestSignatures(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
            Dim EmployeeBasicDetails = New CustomReport.DataSource.EmployeeBasicDetails(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            EmployeeBasicDetails.FilterView = RequestFilterView
            Dim EmployeeSignature = New CustomReport.DataSource.EmployeeSignature(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            ' Uses the same union of request and signee views as
            ' GetEmployeeSignatureDetailsDataSource, so the two report paths cover the same
            ' signees.
            EmployeeSignature.FilterView = RequestFilterView.Union(SigneeFilterView).Distinct
            Dim PropertyView = New CustomReport.DataSource.[Property](DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            Dim AllowanceChangeDetails = New CustomReport.DataSource.WFRequest.AllowanceChangeDetails(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
            AllowanceChangeDetails.FilterView = RequestFilterView
            Dim DependantChangeDetails = New CustomReport.DataSource.WFRequest.DependantChangeDetails(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
            DependantChangeDetails.FilterView = RequestFilterView
            Dim MovementTypeChange = New CustomReport.DataSource.WFRequest.MovementTypeChange(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
            Dim VacationEntitlement = New CustomReport.DataSource.WFRequest.VacationEntitlement(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
            VacationEntitlement.FilterView = RequestFilterView
            Dim PropertyAllowance = New CustomReport.DataSource.WFRequest.PropertyAllowance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
            PropertyAllowance.FilterView = RequestFilterView


            ' Sources are added in the order they were built, with StatusChange first.
            Datasources.Add(StatusChangeRequest)
            Datasources.Add(RequestSignatures)
            Datasources.Add(EmployeeBasicDetails)
            Datasources.Add(EmployeeSignature)
            Datasources.Add(PropertyView)
            Datasources.Add(AllowanceChangeDetails)
            Datasources.Add(DependantChangeDetails)
            Datasources.Add(MovementTypeChange)
            Datasources.Add(VacationEntitlement)
            Datasources.Add(PropertyAllowance)
            Return Datasources
        End Get
    End Property

    ''' <summary>
    ''' Builds ten relations, each matching the same key column set on its parent and child side.
    ''' StatusChangeRequest is the parent of six request-keyed children and the child of Employee
    ''' and EmployeeSignature by employee key, and of PropertyView by property key.
    ''' </summary>
    Protected Overrides ReadOnly Property GetCustomRelationList() As List(Of CustomReport.DataSource.Base.Relation)
        Get
            Dim List As New List(Of CustomReport.DataSource.Base.Relation)
            List.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "StatusChangeRequest", .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, .ChildName = "RequestSignatures", .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})
            ' Signature rows are linked to the signing employee by employee key as well as to
            ' their request.
            List.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeSignature", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "RequestSignatures", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
            List.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "StatusChangeRequest", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
            List.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeSignature", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "StatusChangeRequest", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
            List.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "StatusChangeRequest", .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, .ChildName = "PropertyAllowance", .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})
            ' Joins the property view to the request rows by the property key columns.
            List.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "PropertyView", .ParentColumns = CustomReport.DataSource.Base.Relation.GetPropertyKeyColumns, .ChildName = "StatusChangeRequest", .ChildColumns = CustomReport.DataSource.Base.Relation.GetPropertyKeyColumns})
            List.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "StatusChangeRequest", .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, .ChildName = "AllowanceChangeDetails", .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})
            List.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "StatusChangeRequest", .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, .ChildName = "DependantChangeDetails", .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})
            List.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "StatusChangeRequest", .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, .ChildName = "MovementTypeChange", .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})
            List.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "StatusChangeRequest", .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, .ChildName = "VacationEntitlement", .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})
            Return List
        End Get
    End Property

    Public Overrides ReadOnly Property NumberOfRecordInDesignView() As Integer
        Get
            ' The design view is filled with a single record.
            Return 1
        End Get
    End Property

#End Region

End Class
End Namespace
