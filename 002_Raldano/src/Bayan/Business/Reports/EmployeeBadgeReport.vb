' Supplies an employee badge report that runs in HR filter mode and feeds one employee list built
' from the property's employees, occupations and grades. The Register methods build the filter
' criteria. getDatasource checks ValidFilters before any query and throws ReportException when the
' cluster, property or session is missing. For customised layouts the report exposes three custom
' sources: badge, official document and document type. A relation links official documents to
' employees on the employee key columns. The layout bytes come from stored report 105, the same
' value ReportID returns.
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.TimeKeeping
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports
Public Class EmployeeBadgeReport : Inherits BayanReportBase
    Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    ''' <summary>
    ''' Returns a one-element list holding the employee list. ValidFilters is checked first, so no
    ''' data is fetched for an incomplete filter.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New ReportException()
        End If
        Dim result As New List(Of System.Collections.IEnumerable)
        result.Add(GetEmployeeBadgeDataSource())
        Return result
    End Function

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property
    Function GetEmployeeBadgeDataSource() As List(Of Employee)
        Dim resultList As List(Of Employee)
        ' Employees, occupations and grades are all fetched for the same cluster and property.
        ' GetEmployeeBasicDetailsForTimeKeeping then combines them and narrows the result by the
        ' current filter view.
        Dim allEmployees = Me.HR.GetEmployees(ClusterCode, PropertyCode, True)
        Dim allOccupations = ST.GetOccupations(ClusterCode, PropertyCode)
        Dim allGrades = ST.GetGrades(ClusterCode, PropertyCode)
        ' ToList materialises the query, so the admin unit step below receives a concrete list,
        ' and that same list object is what gets returned.
        resultList = GetEmployeeBasicDetailsForTimeKeeping(allEmployees, allOccupations, allGrades, GetFilterView()).ToList()
        ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, resultList)
        Return resultList
    End Function


    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The layout bytes are looked up by 105, the value ReportID also returns. Changing one without
    ''' the other would pair this report with a different stored layout.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(105)
    End Function

    ''' <summary>
    ''' Nothing converts to False for a Boolean property, so this reads as False.
    ''' </summary>
    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides Sub RegisterDateOptions()
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
    End Sub

    ''' <summary>
    ''' Only multi-selection lists are registered here. Date, grouping and sorting registrations are
    ''' empty, so the report has no date range and ValidFilters does not require one.
    ''' </summary>
    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
    End Sub

    Public Overrides Sub RegisterOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

    End Sub

    Public Overrides Sub RegisterOtherOptions()
        AddEmployeeStatusOption(FilterModeEnum.HR)
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, PrintOptions.HideGridLines)

    End Sub

    Public Overrides Sub RegisterSortGroupOptions()

    End Sub

    Public Overrides Sub RegisterSortingOptions()

    End Sub

    ''' <summary>
    ''' Only the logo is copied from the master page variables. LoadMasterPage is False and both
    ''' titles return Nothing.
    ''' </summary>
    Public Overrides Sub RegisterVariables()
        Dim MasterPageVariablesObj As MasterPageVariablesView = GetMasterPageVariables(DataContext, FilterCriteiraObj.CommonVeriables.ClusterCode, FilterCriteiraObj.CommonVeriables.PropertyCode, FilterCriteiraObj.CommonVeriables.UserID, FilterCriteiraObj.CommonVeriables.DisplayAlternateNames)

        ReportVariables.Add("ReportLogoVariable", MasterPageVariablesObj.ReportLogoVariable)
    End Sub


    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' IsNullOrEmpty treats an empty code or session the same as a missing one, so either
            ' case makes getDatasource throw.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property ApplyLexicon As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property ReportID As Raldano.Bayan.Entities.Extensions.Constants.ReportType
        Get
            Return 105

        End Get
    End Property

    Public Overrides ReadOnly Property AllowCustomization As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Yields the single name "Employee", taken from the type of a fresh instance. This is the same
    ''' name used as ChildName in GetCustomRelationList.
    ''' </summary>
    Public Overrides ReadOnly Property DataSetNames As List(Of String)
        Get
            Dim tmplist As New List(Of String)
            Dim tmp As New Employee
            tmplist.Add(tmp.GetType.Name)
            Return tmplist
        End Get
    End Property

    Protected Overrides ReadOnly Property GetCustomDatasource As List(Of CustomReport.DataSource.Base.Base)
        Get
            Dim result As New List(Of CustomReport.DataSource.Base.Base)

            Dim EmployeeBadgeObj As EmployeeBadge
            Dim OfficalDocumentObj As EmployeeOfficalDocument
            Dim OfficialDocumentTypeObj As OfficialDocumentType

            ' One filter view is built and shared by the badge and official document sources, so
            ' both see the same employees. The document type source gets the design-view settings
            ' instead of a filter view.
            Dim tmpFilterView As IQueryable(Of FilterView)
            tmpFilterView = GetFilterView()
            EmployeeBadgeObj = New EmployeeBadge(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            EmployeeBadgeObj.FilterView = tmpFilterView

            OfficalDocumentObj = New EmployeeOfficalDocument(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            OfficalDocumentObj.FilterView = tmpFilterView

            OfficialDocumentTypeObj = New OfficialDocumentType(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, DesignView, NumberOfRecordInDesignView)

            result.Add(EmployeeBadgeObj)
            result.Add(OfficalDocumentObj)
            result.Add(OfficialDocumentTypeObj)

            Return result
        End Get
    End Property
    Protected Overrides ReadOnly Property GetCustomRelationList As List(Of Relation)
        Get
            Dim result As New List(Of Relation)

            ' Both sides use the employee key columns, so each official document row pairs with
            ' the employee row that has the same key values.
            result.Add(New Relation With {.ParentName = "EmployeeOfficialDocument", .ParentColumns = Relation.GetEmployeeKeyColumns, .ChildName = "Employee", .ChildColumns = Relation.GetEmployeeKeyColumns})


            Return result
        End Get
    End Property
    ''' <summary>
    ''' Limits the design-view sample to one record. This value is passed to the
    ''' OfficialDocumentType source in GetCustomDatasource.
    ''' </summary>
    Public Overrides ReadOnly Property NumberOfRecordInDesignView As Integer
        Get
            Return 1
        End Get
    End Property
End Class
End Namespace
