' Builds the data for the termination request PDF report. getDatasource validates the filters and
' then returns six lists in a fixed order: termination rows parsed from each workflow request's
' details, custom fields, signatures, the employee basic details, the employee signature details
' and the property. The custom-report members describe the same data as named sources joined by
' key-column relations. ClusterCode, PropertyCode, the filter views and the ST and HR services
' come from WFRequestReportBase and are shared by every method here.
Imports Raldano.Bayan.Business.Reports.Views
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions.WFRequests
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
''' <summary>
''' Ties the report to termination requests and HR filtering. Most data access goes through the
''' members inherited from the base class.
''' </summary>
Public Class TerminationRequestReport : Inherits WFRequestReportBase

    Public Overrides ReadOnly Property RequestType As RequestTypesEnum
        Get
            Return RequestTypesEnum.TerminationRequest
        End Get
    End Property

    ''' <summary>
    ''' Passes the connection string and source unchanged to the base report, which does all setup.
    ''' </summary>
    Sub New(ConnectionString As String, Source As SourceEnum)

        MyBase.New(ConnectionString, Source)

    End Sub


#Region "Properites"

    ''' <summary>
    ''' Filled by FillTerminationRequestDetails and handed out as the first dataset by
    ''' getDatasource.
    ''' </summary>
    Private Property Requests As New List(Of BuiltIn.Workflow.TerminationRequest)
    Private Property RequestCustomFields As New List(Of CustomField)

#End Region

#Region "Methods"
    ''' <summary>
    ''' The position of each Add fixes that list's index in the result, so any consumer that reads
    ''' by index depends on this order.
    ''' </summary>
    Overrides Function getDatasource() As List(Of IEnumerable)
        ' Stops here before any data is read when the inherited filter check fails.
        If Not ValidFilters Then Throw New ReportException
        Dim ds As New List(Of IEnumerable)
        ' 1
        Requests = New List(Of BuiltIn.Workflow.TerminationRequest)
        ' Requests was replaced with a new list just above, so calling getDatasource twice does
        ' not double the rows.
        FillTerminationRequestDetails()
        ' RequestCustomFields is added next exactly as it stands. This class never fills it.
        ds.Add(Requests)

        ' 2
        ds.Add(RequestCustomFields)

        ' 3
        ds.Add(RequestSignatures)

        ' Employee Basic Details
        ds.Add(GetEmployeeBasicDetailsDataSource)

        ' Employee Signature
        ds.Add(GetEmployeeSignatureDetailsDataSource)

        '  Property
        ds.Add(GetPropertyDataSource)

        Return ds
    End Function

    ''' <summary>
    ''' HR filter mode, which is passed to the base class's filter handling.
    ''' </summary>
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property

    ''' <summary>
    ''' Appends one row per request to Requests, which getDatasource empties before each fill.
    ''' </summary>
    Sub FillTerminationRequestDetails()
        ' Yields one output row per request entity. No requests give an empty list, not an error.
        For Each request In WFRequestEntitiesByType
            Dim extendedRequest As New Entities.Extensions.WFRequests.TerminationRequest
            ' Reads the termination fields out of the raw RequestDetails of the request.
            extendedRequest.FillDetails(request.RequestDetails)
            ' CInt throws an OverflowException if RequestID falls outside the Integer range.
            Dim terminationRequest As New BuiltIn.Workflow.TerminationRequest With {
                    .ClusterCode = request.ClusterCode,
                    .PropertyCode = request.PropertyCode,
                    .EmployeeNumber = request.EmployeeNumber,
                    .RequestID = CInt(request.RequestID),
                    .RequestDate = request.RequestDate,
                    .TerminationDate = extendedRequest.TerminationDate,
                    .InformDate = extendedRequest.InformDate,
                    .TerminationReasonCode = extendedRequest.TerminationReasonCode
            }
            ' The lookup is skipped for a null or empty reason code, so both reason names stay
            ' unset.
            If Not String.IsNullOrEmpty(terminationRequest.TerminationReasonCode) Then
                ' Uses the report's ClusterCode and PropertyCode, not those of the request, to
                ' find the reason.
                Dim terminationReason = ST.GetTerminationReason(ClusterCode, PropertyCode, terminationRequest.TerminationReasonCode)
                ' If no reason matches, the row is still added, only without names.
                If terminationReason IsNot Nothing Then
                    terminationRequest.TerminationReasonName = terminationReason.TerminationReasonName
                    terminationRequest.TerminationReasonNameAlternate = terminationReason.TerminationReasonNameAlternate
                End If
            End If
            ' Copies the remaining flags straight from the parsed details, including the
            ' differently spelled EligableForrehiring.
            terminationRequest.EligibleForRehiring = extendedRequest.EligableForrehiring
            terminationRequest.Voluntary = extendedRequest.Voluntary
            terminationRequest.InternalRelocation = extendedRequest.InternalRelocation
            terminationRequest.ExternalRelocation = extendedRequest.ExternalRelocation
            Requests.Add(terminationRequest)
        Next
    End Sub


    ''' <summary>
    ''' Loads all employees, occupations and grades for the property. GetEmployeeBasicDetails then
    ''' narrows them to the employees in RequestFilterView.
    ''' </summary>
    Public Function GetEmployeeBasicDetailsDataSource() As List(Of BuiltIn.HR.Employee)
        Dim employees = HR.GetEmployees(ClusterCode, PropertyCode, True)
        Dim occupations = ST.GetOccupations(ClusterCode, PropertyCode)
        Dim grades = ST.GetGrades(ClusterCode, PropertyCode)
        ' Employee basic information
        Dim EmployeeBasicInfo = GetEmployeeBasicDetails(employees, occupations, grades, RequestFilterView).ToList

        ' Changes the rows in place to add the three-level admin unit view. The same list is then
        ' returned.
        ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, EmployeeBasicInfo)

        Return EmployeeBasicInfo

    End Function

    ''' <summary>
    ''' Works like the basic-details source, but without grades, and its filter also takes in
    ''' signees.
    ''' </summary>
    Public Function GetEmployeeSignatureDetailsDataSource() As List(Of BuiltIn.HR.EmployeeSignature)
        Dim employees = HR.GetEmployees(ClusterCode, PropertyCode, True)
        Dim occupations = ST.GetOccupations(ClusterCode, PropertyCode)

        ' Employee signatures
        Dim EmployeeSignature = GetEmployeeSignature(employees, occupations, RequestFilterView.Union(SigneeFilterView).Distinct).ToList

        ' Adds the admin unit view in place, as for the basic details.
        ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, EmployeeSignature)

        Return EmployeeSignature
    End Function

    ''' <summary>
    ''' Always returns a list of exactly one property row.
    ''' </summary>
    Public Function GetPropertyDataSource() As List(Of BuiltIn.General.Property)

        Dim property_ As Entities.Property = ST.GetProperty(ClusterCode, PropertyCode)

        ' Created before the lookup, so a missing property still gives one row with default field
        ' values.
        Dim rProperty As New BuiltIn.General.Property

        ' Copies the fields only when ST.GetProperty found the property.
        If property_ IsNot Nothing Then
            rProperty.ClusterCode = property_.ClusterCode
            rProperty.PropertyCode = property_.PropertyCode
            rProperty.PropertyName = property_.PropertyName
            rProperty.PropertyNameAlternate = property_.PropertyNameAlternate
            rProperty.PropertyPOBox = property_.PropertyPOBox
            rProperty.PropertyPhone = property_.PropertyPhone
            rProperty.PropertyMobile = property_.PropertyMobile
            rProperty.PropertyAddress = property_.PropertyAddress
            rProperty.PropertyAddressAlternate = property_.PropertyAddressAlternate
            rProperty.SocialSecurityPropertyNumber = property_.SocialSecurityPropertyNumber
            rProperty.SocialSecurityPropertyName = property_.SocialSecurityPropertyName
            rProperty.PropertyIncomeTaxNumber = property_.PropertyIncomeTaxNumber

        End If

        Dim ListOfProperty As New List(Of BuiltIn.General.Property)

        ListOfProperty.Add(rProperty)

        Return ListOfProperty
    End Function

    ''' <summary>
    ''' Returns the stored report layout as bytes for the TerminationRequestPDF report.
    ''' </summary>
    Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.TerminationRequestPDF)
    End Function

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' Uses the termination report's title with no detail part appended.
            Return CStr(GetReportMainTitle(ReportEnum.TerminationRequestPDF, MainTitleDetailPartEnum.None))
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing, so this report has no first subtitle.
    ''' </summary>
    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Gives a single name, the type name of the termination row class. It creates an instance only
    ''' to read its type.
    ''' </summary>
    Public Overrides ReadOnly Property DataSetNames As List(Of String)
        Get
            Dim names As List(Of String) = New List(Of String)
            Dim objR2 As New BuiltIn.Workflow.TerminationRequest
            names.Add(objR2.GetType.Name)
            Return names
        End Get
    End Property
#End Region

#Region "Custom Code"


    ''' <summary>
    ''' Builds the five named sources for custom report design. Each gets the same data context,
    ''' common variables and lexicon.
    ''' </summary>
    Protected Overrides ReadOnly Property GetCustomDatasource As List(Of CustomReport.DataSource.Base.Base)
        Get
            Dim ListOfVariables As New List(Of CustomReport.DataSource.Base.Base)

            ' The two workflow sources also take RequestIDList, so they are limited to the
            ' selected requests.
            Dim TerminationRequest As New CustomReport.DataSource.WFRequest.TerminationRequest(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon, Me.RequestIDList)
            TerminationRequest.FilterView = Me.RequestFilterView

            Dim RequestSignatures As New CustomReport.DataSource.WFRequest.RequestSignatures(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon, Me.RequestIDList)
            RequestSignatures.FilterView = Me.RequestFilterView

            Dim EmployeeBasicDetails As New CustomReport.DataSource.EmployeeBasicDetails(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
            EmployeeBasicDetails.FilterView = Me.RequestFilterView

            Dim EmployeeSignature As New CustomReport.DataSource.EmployeeSignature(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
            ' Signatures cover both requesters and signees. Union drops an employee who appears in
            ' both views, so that employee is counted once.
            EmployeeSignature.FilterView = Me.RequestFilterView.Union(SigneeFilterView).Distinct

            ' No FilterView is set on the property source.
            Dim Property_ As New CustomReport.DataSource.Property(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)


            'Add Variables In List
            ListOfVariables.Add(TerminationRequest)
            ' The order of adding here sets the order of the sources in the returned list.
            ListOfVariables.Add(RequestSignatures)
            ListOfVariables.Add(EmployeeBasicDetails)
            ListOfVariables.Add(EmployeeSignature)
            ListOfVariables.Add(Property_)
            Return ListOfVariables
        End Get
    End Property
    ''' <summary>
    ''' Each relation joins two sources by name. ParentName and ChildName must match source names
    ''' exactly, or the join cannot link them.
    ''' </summary>
    Protected Overrides ReadOnly Property GetCustomRelationList As List(Of CustomReport.DataSource.Base.Relation)
        Get
            ' Define List of Relation
            Dim Relations As New List(Of CustomReport.DataSource.Base.Relation)

            'Add Basic Relation
            Relations.Add(New CustomReport.DataSource.Base.Relation _
                          With {.ParentName = "TerminationRequest",
                                  .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns,
                                  .ChildName = "RequestSignatures",
                                  .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})
            'RequestSignatures Relation
            Relations.Add(New CustomReport.DataSource.Base.Relation _
                          With {.ParentName = "EmployeeSignature",
                                  .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns,
                                  .ChildName = "RequestSignatures",
                                  .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})

            ' Add Sub Relation

            Relations.Add(New CustomReport.DataSource.Base.Relation _
                          With {.ParentName = "Employee",
                                  .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns,
                                  .ChildName = "TerminationRequest",
                                  .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})

            ' Joins on the literal cluster and property columns instead of a shared key helper.
            Relations.Add(New CustomReport.DataSource.Base.Relation _
             With {.ParentName = "PropertyView",
                     .ParentColumns = {"ClusterCode", "PropertyCode"},
                     .ChildName = "TerminationRequest",
                     .ChildColumns = {"ClusterCode", "PropertyCode"}})

            '2nd Level 

            'Note: This relation will Detect EmployeeSignature.EmployeeNumber To TerminationRequest.EmployeeNumber
            Relations.Add(New CustomReport.DataSource.Base.Relation _
                        With {.ParentName = "EmployeeSignature",
                                .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns,
                                .ChildName = "TerminationRequest",
                                .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})

            'WFRequestSignee Relation
            Relations.Add(New CustomReport.DataSource.Base.Relation _
                          With {.ParentName = "TerminationRequest",
                                  .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns,
                                  .ChildName = "RequestSignatures",
                                  .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})


            ' Two of these relations give the same TerminationRequest-to-RequestSignatures join.
            Return Relations
        End Get
    End Property

    ''' <summary>
    ''' Shows one sample record in the designer.
    ''' </summary>
    Public Overrides ReadOnly Property NumberOfRecordInDesignView As Integer
        Get
            Return 1
        End Get
    End Property


#End Region


End Class
End Namespace
