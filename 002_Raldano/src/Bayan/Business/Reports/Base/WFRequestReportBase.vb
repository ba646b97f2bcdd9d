' Bayan copy of the Daltedex report file Daltedex/Business/Reports/WFRequestReportBase.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow.General
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Constants

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' The abstract class which can be inherited by all workflow requests to have common properties and functionalities
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class WFRequestReportBase : Inherits BayanReportBase

        ''' <summary>
        ''' Derived reports supply RequestType. This base supplies the request, signature and filter
        ''' data they share.
        ''' </summary>
        Public Sub New(ByVal ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Private _WFRequestEntitiesByType As List(Of WFRequest)
        ''' <summary>
        ''' Get the Requestes of typr RequestType
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected ReadOnly Property WFRequestEntitiesByType As List(Of WFRequest)
            Get
                ' The result is cached after the first read, so both branches run at most once per
                ' instance.
                If Me._WFRequestEntitiesByType Is Nothing Then
                    ' With no selected IDs, requests of RequestType are kept only when their
                    ' employee, matched on cluster, property and employee number, appears in
                    ' RequestFilterView.
                    If Me.RequestIDList Is Nothing Then
                        Me._WFRequestEntitiesByType = (From Request In Me.GetRequestsByType
                                                       Join Filter In Me.RequestFilterView
                                                       On New With {Key .Key0 = Request.ClusterCode, Key .Key1 = Request.PropertyCode, Key .Key2 = Request.EmployeeNumber} Equals _
                                                       New With {Key .Key0 = Filter.ClusterCode, Key .Key1 = Filter.PropertyCode, Key .Key2 = Filter.EmployeeNumber}
                                                       Select Request).ToList
                    Else
                        ' Selected IDs are matched within the cluster and property only.
                        ' RequestType is not checked in this branch.
                        Me._WFRequestEntitiesByType = (From Request In Me.GetRequestsByPropertyCode Where Me.RequestIDList.Contains(Request.RequestID)).ToList
                    End If
                End If
                Return Me._WFRequestEntitiesByType
            End Get
        End Property
        ''' <summary>
        ''' Get all requests by property code
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetRequestsByPropertyCode() As IQueryable(Of WFRequest)
            Return FunctionsModule.GetRequestsByPropertyCode(Me.DataContext, Me.ClusterCode, Me.PropertyCode)
        End Function
        ''' <summary>
        ''' Gets all requet signatures by property code
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetSignaturesByPropertyCode() As IQueryable(Of WFRequestSignature)
            Return FunctionsModule.GetSignaturesByPropertyCode(Me.DataContext, Me.ClusterCode, Me.PropertyCode)
        End Function
        ''' <summary>
        ''' Gets requests list of type request type
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetRequestsByType() As IQueryable(Of WFRequest)
            Return FunctionsModule.GetRequestsByType(Me.DataContext, Me.ClusterCode, Me.PropertyCode, Me.RequestType)
        End Function


        ''' <summary>
        ''' Since all general workflow requests is linked with <see cref="WFRequestSignature"/> entites, the report should load its 
        ''' view to be able to obtain requeststs signature information in run time
        ''' </summary>
        ''' <remarks></remarks>
        Private _RequestSignatures As List(Of RequestSignatures)

        ''' <summary>
        ''' Provides the signatures entities related to the Request Type  of the expense request
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected ReadOnly Property RequestSignatures As List(Of RequestSignatures)
            Get
                ' The list is built once per report instance. Later changes to RequestIDList or
                ' the requests are not seen.
                If Me._RequestSignatures Is Nothing Then
                    Dim Ids As New List(Of Long)()

                    ' With no selected IDs, reading WFRequestEntitiesByType here runs and caches
                    ' the type-based request query first.
                    If Me.RequestIDList Is Nothing Then
                        Ids = (From Id In Me.WFRequestEntitiesByType Select Id.RequestID).ToList()
                    Else
                        Ids = Me.RequestIDList
                    End If


                    ' With Entity Framework, Ids.Contains becomes an SQL IN list, and ToList runs
                    ' the query once. An empty Ids gives an empty signature list.
                    Me._RequestSignatures = (From Signature In GetSignaturesByPropertyCode()
                                             Where Ids.Contains(Signature.RequestID)
                                             Select New RequestSignatures() With {
                                                 .ClusterCode = Signature.ClusterCode,
                                                 .PropertyCode = Signature.PropertyCode,
                                                 .RequestID = Signature.RequestID,
                                                 .SignatureNumber = Signature.SignatureNumber,
                                                 .SignatureOrder = Signature.SignatureOrder,
                                                 .BatchNumber = Signature.BatchNumber,
                                                 .BatchOrder = Signature.BatchOrder,
                                                 .SignedByPropertyCode = Signature.SignedByPropertyCode,
                                                 .SignedByNumber = Signature.SignedByNumber,
                                                 .SignedOn = Signature.SignedOn,
                                                 .LastComment = Signature.Comments
                                             }).ToList()

                    ' The DataSet is replaced for each signature, so comments are not merged.
                    Dim t = New Data.DataSet
                    For Each itm In _RequestSignatures
                        ' Comments holds an XML history of comments; here it is reduced to the
                        ' value of its last Comment row. A Nothing comment is left as Nothing.
                        If itm.LastComment IsNot Nothing Then
                            Dim Xml As System.IO.StringReader
                            Xml = New System.IO.StringReader(itm.LastComment)
                            ' A comment containing a DTD raises an error instead of being
                            ' processed, and with no resolver no external resources are fetched. A
                            ' comment that is not well-formed XML also throws from ReadXml.
                            Dim XmlSettings As New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit, .XmlResolver = Nothing}
                            t = New Data.DataSet
                            t.ReadXml(System.Xml.XmlReader.Create(Xml, XmlSettings))
                            ' Each comment is read into its own DataSet, so Tables(0) holds only
                            ' this signature's rows and its last row is the latest comment.
                            ' This line needs at least one row and a "Comment"
                            ' column in Tables(0). If a comment yields no table, LastComment keeps
                            ' the raw XML.
                            If t.Tables.Count > 0 Then itm.LastComment = t.Tables(0).Rows(t.Tables(0).Rows.Count - 1)("Comment")
                        End If
                    Next
                End If
                Return Me._RequestSignatures
            End Get
        End Property

        ''' <summary>
        ''' Specifies the Request  type
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride ReadOnly Property RequestType As RequestTypesEnum

        Private _RequestFilterView As IQueryable(Of FilterView)

        ''' <summary>
        ''' Get The Request Filter View
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks> 
        Public ReadOnly Property RequestFilterView As IQueryable(Of FilterView)
            Get
                ' Cached as a query, not as data. Each enumeration runs it against the database
                ' again.
                If Me._RequestFilterView Is Nothing Then _RequestFilterView = Me.GetRequestFilterView()
                Return Me._RequestFilterView
            End Get
        End Property

        Private _SigneeFilterView As IQueryable(Of FilterView)

        ''' <summary>
        ''' Get The Signee Filter View
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks> 
        Public ReadOnly Property SigneeFilterView As IQueryable(Of FilterView)
            Get
                ' Built on first read and then reused for the life of the instance.
                If Me._SigneeFilterView Is Nothing Then _SigneeFilterView = Me.GetSigneeFilter()
                Return Me._SigneeFilterView
            End Get
        End Property

        Private _RequestIDList As List(Of Long)

        ''' <summary>
        ''' In case the report is run in Design View the report shows one Request
        ''' otherwise the request IDs saved in the current User Mode should be resued to retrieve data for the report
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property RequestIDList As List(Of Long)
            Get
                ' When the saved selection is Nothing, nothing is cached, and the check repeats on
                ' every read. That Nothing is what switches the other members to the type-based
                ' path.
                If Me._RequestIDList Is Nothing Then
                    ' In design view only the first request of RequestType is used. With no
                    ' ordering, the database decides which one that is. If none exists, the list
                    ' is empty rather than Nothing, so the ID-based path is still taken.
                    If Me.DesignView Then
                        Me._RequestIDList = (From Request In Me.GetRequestsByPropertyCode Where Request.RequestTypeID = Me.RequestType).
                                    Select(Function(Request) Request.RequestID).Take(1).ToList()
                    Else
                        Me._RequestIDList = Me.FilterCriteiraObj.CommonVeriables.RequestIDList
                    End If
                End If
                Return Me._RequestIDList
            End Get
        End Property

        ''' <summary>
        ''' Gets the Request Filter view
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetRequestFilterView() As IQueryable(Of FilterView)


            ' Must agree with the other members. A Nothing RequestIDList means type-based
            ' selection everywhere in this class.
            If Me.RequestIDList Is Nothing Then
                Return GetFilterView(True)
            Else
                ' Requests are not tied to a pay month, so every employee row gets this same empty
                ' value.
                Dim SelectedPayMonth As String = ""

                Dim SelectedEmployeeTypes As IQueryable(Of EmployeeTypeFilterView)
                Dim SelectedAdminUnits As IQueryable(Of AdminUnitFilterView)
                SelectedEmployeeTypes = Me.GetEmployeeTypesFilter()
                SelectedAdminUnits = Me.GetAdminUnitsFilter()

                ' Builds one employee row per selected request. The query is deferred and nothing
                ' runs until the result is enumerated.
                Dim EmployeeFilter = (From Request In Me.GetRequestsByPropertyCode
                                             Where Me.RequestIDList.Contains(Request.RequestID)
                                             Select New EmployeeFilterView() With {
                                                .ClusterCode = Request.ClusterCode,
                                                .PropertyCode = Request.PropertyCode,
                                                .PayMonth = SelectedPayMonth,
                                                .EmployeeNumber = Request.EmployeeNumber,
                                                .EmployeeTypeCode = Request.Employee.EmployeeTypeCode,
                                                .UnitID = Request.Employee.UnitID,
                                                .OccupationCode = Request.Employee.OccupationCode
                                            })


                ' The inner joins drop any employee whose type or admin unit is not in the user's
                ' employee type and admin unit filters. Distinct merges the identical rows
                ' produced when one employee has several selected requests.
                Dim StartResult = (From Employee In EmployeeFilter
                          Join EmployeeType In SelectedEmployeeTypes
                          On New With {Key .Key0 = Employee.ClusterCode, Key .Key1 = Employee.PropertyCode, Key .Key2 = Employee.EmployeeTypeCode} Equals _
                             New With {Key .Key0 = EmployeeType.ClusterCode, Key .Key1 = EmployeeType.PropertyCode, Key .Key2 = EmployeeType.EmployeeTypeCode}
                          Join Unit In SelectedAdminUnits
                          On New With {Key .Key0 = Employee.ClusterCode, Key .Key1 = Employee.PropertyCode, Key .Key2 = Employee.UnitID} Equals _
                             New With {Key .Key0 = Unit.ClusterCode, Key .Key1 = Unit.PropertyCode, Key .Key2 = Unit.UnitID}
                          Select New FilterView() With {
                              .ClusterCode = Employee.ClusterCode,
                              .PropertyCode = Employee.PropertyCode,
                              .EmployeeNumber = Employee.EmployeeNumber,
                              .EmployeeTypeCode = Employee.EmployeeTypeCode,
                              .UnitID = Employee.UnitID,
                              .OccupationCode = Employee.OccupationCode,
                              .CanViewSalaries = EmployeeType.CanViewSalaries,
                              .PayMonth = Employee.PayMonth
                          }
                        ).Distinct()

                Return StartResult
            End If
        End Function

        ''' <summary>
        ''' The employees who signed the report's requests (the selected requests, else those of the
        ''' request type), in the shape of the request filter so the two can be united; a signee is listed
        ''' once, with no pay month, and never opens salaries.
        ''' </summary>
        Private Function GetSigneeFilter() As IQueryable(Of FilterView)
            Dim Ids As List(Of Long)
            If Me.RequestIDList Is Nothing Then
                Ids = (From Request In Me.WFRequestEntitiesByType Select Request.RequestID).ToList()
            Else
                Ids = Me.RequestIDList
            End If
            Dim SelectedPayMonth As String = ""
            Return (From Signature In GetSignaturesByPropertyCode()
                    Where Ids.Contains(Signature.RequestID) And Signature.SignedByNumber IsNot Nothing
                    Join Employee In DataContext.Set(Of Entities.Employee)()
                    On New With {Key .Key0 = Signature.ClusterCode, Key .Key1 = Signature.SignedByPropertyCode, Key .Key2 = Signature.SignedByNumber} Equals
                       New With {Key .Key0 = Employee.ClusterCode, Key .Key1 = Employee.PropertyCode, Key .Key2 = Employee.EmployeeNumber}
                    Select New FilterView() With {
                        .ClusterCode = Employee.ClusterCode,
                        .PropertyCode = Employee.PropertyCode,
                        .EmployeeNumber = Employee.EmployeeNumber,
                        .EmployeeTypeCode = Employee.EmployeeTypeCode,
                        .UnitID = Employee.UnitID,
                        .OccupationCode = Employee.OccupationCode,
                        .CanViewSalaries = False,
                        .PayMonth = SelectedPayMonth
                    }).Distinct()
        End Function

#Region "Inherited Methods"

        ''' <summary>
        ''' apply the report default
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub ApplyDefaults()

        End Sub

        ''' <summary>
        ''' Loads The page Master
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Loads The report Styles
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Provaides the report filtered data set items <see cref="BaseDataTable"/>
        ''' to have the filter and export features functional
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function

        ''' <summary>
        ''' Registers the Report date Options
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterDateOptions()

        End Sub

        ''' <summary>
        ''' Registers the Report grouping Options from the Group Options enumeration
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        ''' <summary>
        ''' Registers the multi select options
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterMultiSelectionOptions()
            ' The flags are combined with Or, so both employee and employee type selection are
            ' offered.
            Call Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes)
        End Sub

        ''' <summary>
        ''' Registers the grouping related properites
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterOptions()

        End Sub

        ''' <summary>
        ''' Registers other report options
        ''' </summary>
        ''' <remarks>
        ''' Options like show and hide Images and  option in the filter to set the current user option
        ''' </remarks>
        Public Overrides Sub RegisterOtherOptions()

        End Sub

        ''' <summary>
        ''' Regsiters The report printing settings
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterPrintOptions()

        End Sub

        ''' <summary>
        ''' Registers reporting sorting fields
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterSortGroupOptions()

        End Sub

        ''' <summary>
        ''' Registers reporting sorting fields
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterSortingOptions()

        End Sub

        ''' <summary>
        ''' Checks if the report filter criteira is valid
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' Every request and signature query filters by both codes, so an empty one makes
                ' the report invalid.
                If String.IsNullOrEmpty(Me.ClusterCode) OrElse _
                      String.IsNullOrEmpty(Me.PropertyCode) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Checks if the lagnuage should be applied
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property ApplyLexicon As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Check if the user can customize the report
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property AllowCustomization As Boolean
            Get
                Return True
            End Get
        End Property

#Region "Add this method if the report has more than one table in the report"

        ''' <summary>
        ''' Provides the data source defined in the report
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)

        End Function
#End Region

        ''' <summary>
        ''' Registers report variables such as Report type, employee name type
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RegisterVariables()
            ' Registers the name, date/time and currency format variables the report layout relies
            ' on.
            Call Me.AddDisplayAlternateNamesVariable()
            Call Me.AddEmployeeNamesModeVariable()
            Call Me.AddDateAndTimeFormatVeriables()
            Call Me.AddMasterCurrencyFormatVeriables()
        End Sub

        ''' <summary>
        ''' Provides user specific report
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function LoadReport() As Byte()

        End Function

        ''' <summary>
        ''' Provides the report main title
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get

            End Get
        End Property

        ''' <summary>
        ''' Provides the sub title1
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get

            End Get
        End Property


#End Region

    End Class
End Namespace
