Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Reports
Imports Stimulsoft.Report

Namespace Daltedex.Business.Reports
''' <summary>
''' Base for business reports, holding the registered options, data sources, dataset names and
''' report variables.
''' </summary>
Public MustInherit Class ReportBaseNew
    Inherits Base.BusinessManagerBase
    ''' <summary>
    ''' Abstract method to Load the Report
    ''' </summary>
    Public MustOverride Function LoadReport() As Byte()

    ''' <summary>
    ''' Abstract Method to Register the Selection Options to be displayed
    ''' </summary>
    Public MustOverride Sub RegisterPrintOptions()
    Public MustOverride Sub RegisterOptions()
    Public MustOverride Sub RegisterDateOptions()
    Public MustOverride Sub RegisterGroupingOptions()
    Public MustOverride Sub RegisterSortingOptions()
    Public MustOverride Sub RegisterSortGroupOptions()
    Public MustOverride Sub RegisterOtherOptions()
    Public MustOverride Sub RegisterMultiSelectionOptions()


    Public MustOverride Sub ApplyDefaults()
    Public MustOverride ReadOnly Property ValidFilters() As Boolean
    Public MustOverride Function getDatasource() As List(Of IEnumerable)
    Public MustOverride ReadOnly Property LoadMasterPage() As Boolean
    Public MustOverride ReadOnly Property LoadStyles() As Boolean
    Public MustOverride ReadOnly Property ProcessMethod() As BaseProcessingMethod

    Protected Property [Source]() As SourceEnum
    Public Sub New(ByVal pmEFConnStr As String)
        MyBase.New(pmEFConnStr)
    End Sub
    Public Sub New(ByVal pmEFConnStr As String, ByVal SourceParameter As SourceEnum)
        MyBase.New(pmEFConnStr)
        ' Only this constructor sets Source. The other constructors leave it at the enum's default
        ' value.
        [Source] = SourceParameter
    End Sub
    Public Sub New(ByVal pmDataContext As EntityFramework.DaltedexEntities)
        MyBase.New(pmDataContext)
    End Sub

    Property FilterCriteiraObj As New FilterCriteira
    Friend ReportVariables As New Dictionary(Of String, Object)

    ''' <summary>
    ''' All option groups are registered before ApplyDefaults, so that the defaults can act on the
    ''' registered options.
    ''' </summary>
    Public Sub InitializeFilterSelection()
        RegisterOptions()
        RegisterGroupingOptions()
        RegisterDateOptions()
        RegisterPrintOptions()
        RegisterSortingOptions()
        RegisterSortGroupOptions()
        RegisterOtherOptions()
        RegisterMultiSelectionOptions()

        ApplyDefaults()
    End Sub

    Public Property ReportIndex As Integer
    Public Overridable ReadOnly Property IsCustomReport As Boolean
        Get
            ' A ReportIndex of 900 or more marks a custom report. For example, 900 gives True and
            ' 899 gives False.
            If ReportIndex >= 900 Then
                Return True
            End If

            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property ReportID As Raldano.Daltedex.Entities.Extensions.Constants.ReportType
        Get
            Return Nothing
        End Get
    End Property

    Public Overridable ReadOnly Property AllowCustomization As Boolean
        Get
            Return False
        End Get
    End Property

    Dim _DatasourceList As List(Of IEnumerable)

    Public ReadOnly Property DatasourceList As List(Of IEnumerable)
        Get
            ' The data sources are built once and then reused. If getDatasource returns Nothing,
            ' it runs again on every read.
            If _DatasourceList Is Nothing Then
                _DatasourceList = getDatasource()
            End If

            Return _DatasourceList
        End Get
    End Property

    Dim _DataSetNames As List(Of String)

    Public Overridable ReadOnly Property DataSetNames As List(Of String)
        Get
            'if this is an ad-hoc report , return null
            If AllowCustomization = True Then
                ' Ad-hoc reports always get Nothing here, and the cached name list is neither
                ' built nor read.
                Return Nothing
            Else
                If _DataSetNames Is Nothing Then
                    _DataSetNames = New List(Of String)
                    For Each mydata As IEnumerable In DatasourceList

                        ' Each data source must be a constructed generic type, since its dataset
                        ' name is the name of its first type argument. For example, a List(Of
                        ' Invoice) gives "Invoice". A type with no generic arguments fails on the
                        ' (0) index.
                        _DataSetNames.Add(mydata.GetType.GetGenericArguments()(0).Name)
                    Next
                End If
            End If
            Return _DataSetNames
        End Get
    End Property
    Dim _CustomDatasourceList As List(Of CustomReport.DataSource.Base.Base)
    Public ReadOnly Property CustomDatasourceList As List(Of CustomReport.DataSource.Base.Base)
        Get
            ' The list is built once from the overridable GetCustomDatasource, and later reads
            ' return the same instance.
            If _CustomDatasourceList Is Nothing Then
                _CustomDatasourceList = GetCustomDatasource
            End If
            Return _CustomDatasourceList
        End Get
    End Property

    Dim _CustomRelationList As List(Of CustomReport.DataSource.Base.Relation)
    Public ReadOnly Property CustomRelationList As List(Of CustomReport.DataSource.Base.Relation)
        Get
            ' The list is built once from the overridable GetCustomRelationList, and later reads
            ' return the same instance.
            If _CustomRelationList Is Nothing Then
                _CustomRelationList = GetCustomRelationList
            End If
            Return _CustomRelationList
        End Get
    End Property

    Public Property DesignView As Boolean

    Public Property ReportTag As String

    Protected Overridable ReadOnly Property GetCustomDatasource As List(Of CustomReport.DataSource.Base.Base)
        Get
            Return New List(Of CustomReport.DataSource.Base.Base)
        End Get
    End Property

    Protected Overridable ReadOnly Property GetCustomRelationList As List(Of CustomReport.DataSource.Base.Relation)
        Get
            Return New List(Of CustomReport.DataSource.Base.Relation)
        End Get
    End Property

    Public Overridable ReadOnly Property IsBuildIn As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The report of the template kind, put together from what the report hands its caller: the template
    ''' of LoadReport, each list of its data registered under its row type's name, the values of
    ''' GetVariables, and its processing method, which lays the template out and compiles it (without
    ''' one the template is compiled as designed). A filter the report refuses stops here with the
    ''' report's own exception. BaseReportBuilder overrides this for the built-in kind.
    ''' </summary>
    Public Overridable Function GenerateReport() As StiReport
        Dim MyReport As New StiReport
        ' A report with no template in the resources (LoadReport gives Nothing) keeps the engine's empty report, with no layout to lay out.
        Dim Template As Byte() = LoadReport()
        If Template IsNot Nothing Then MyReport.Load(Template)
        For Each DataList As IEnumerable In DatasourceList
            MyReport.RegData(DataList.GetType.GetGenericArguments()(0).Name, DataList)
        Next
        MyReport.Dictionary.Synchronize()
        For Each Arr As KeyValuePair(Of String, Object) In GetVariables()
            MyReport.Dictionary.Variables.Remove(Arr.Key)
            MyReport.Dictionary.Variables.Add(New Stimulsoft.Report.Dictionary.StiVariable(Arr.Key, Arr.Value))
        Next
        Dim Method As BaseProcessingMethod = ProcessMethod
        If Method Is Nothing OrElse Template Is Nothing Then
            MyReport.Compile()
            Return MyReport
        End If
        ' The method writes and translates the labels with the session's lexicon (the line's own where the session gives none).
        Method.Lexicon = If(FilterCriteiraObj.CommonVeriables.Lexicon, New Lexicon())
        Dim Layout = TryCast(Method, ReportProcessingMethod)
        If Layout IsNot Nothing Then
            ' The report's style: whether the method styles the layout, and the cell sizes it styles with.
            Layout.LoadStyles = LoadStyles
            Layout.ReportStyle = GetStyle
            If Layout.CellSizeObject Is Nothing Then Layout.CellSizeObject = CellSize.GetDefualt(GetStyle)
            Layout.Complie(MyReport, DataSetNames)
        Else
            Method.Complie(MyReport, DataSetNames(0))
        End If
        Return MyReport
    End Function

    Public Overridable ReadOnly Property ApplyLexicon As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property GetStyle As ReportStyle
        Get
            Return ReportStyle.KsaDaltedexVertical
        End Get
    End Property

    Public Overridable ReadOnly Property LoadSignatures As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overridable ReadOnly Property MainViews As List(Of String)
        Get
            Return New List(Of String)
        End Get
    End Property

    ''' <summary>
    ''' Common variables are registered first, so a report can replace one under the same key. Both
    ''' steps run on every call against the same dictionary.
    ''' </summary>
    Public Function GetVariables() As Dictionary(Of String, Object)
        GetCommonVariables()
        RegisterVariables()
        Return ReportVariables
    End Function
    ''' <summary>
    ''' this function is used to register the variables that are common to all report
    ''' </summary>
    Public Overridable Sub GetCommonVariables()

    End Sub

    Public Overridable Sub RegisterVariables()

    End Sub

End Class
End Namespace
