' The report builds one of two layouts, chosen by a view option read from the filter criteria. The
' hierarchical view loads one user-by-menu list and its own template. Any other view loads a
' different list and template, adds a cross-tab processing method and turns styles on. The view
' option and the show-all flag are read from FilterCriteiraObj on first access and cached, so the
' filters must be set before either property is first read.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports
Partial Public Class MenuRightsByUserReport

    Inherits DaltedexReportBase


    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    ''' <summary>
    ''' Nothing means not yet read. The first ViewOption access fills it, and later changes to the
    ''' filters are not picked up.
    ''' </summary>
    Private _ViewOptions As ViewOptions?
    Public ReadOnly Property ViewOption As ViewOptions
        Get
            If Not _ViewOptions.HasValue Then
                _ViewOptions = GetViewOptions(FilterCriteiraObj)
            End If
            Return _ViewOptions
        End Get
    End Property

    ''' <summary>
    ''' Cached the same way as _ViewOptions, from the ShowAllMenus option.
    ''' </summary>
    Private _ShowAllMenu As Boolean?
    Public ReadOnly Property ShowAllMenu As Boolean
        Get
            If Not _ShowAllMenu.HasValue Then
                _ShowAllMenu = IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowAllMenus)
            End If
            Return _ShowAllMenu
        End Get
    End Property
    ''' <summary>
    ''' Returns a one-element list whose content depends on ViewOption. It throws ReportException
    ''' when cluster, property or session is missing.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New ReportException()
        End If
        Dim src As New List(Of IEnumerable)
        If ViewOption = ViewOptions.HierarchicalView Then
            src.Add(GetMenuRightsByUsers())
        Else
            src.Add(GetMenuRightsLevelsByAuthrizedEmployees())
        End If

        Return src

    End Function
    ''' <summary>
    ''' Only the non-hierarchical view gets a cross-tab processor. For the hierarchical view the
    ''' function ends without a Return, so it yields Nothing.
    ''' </summary>
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        If ViewOption <> ViewOptions.HierarchicalView Then
            Dim LocalizationArray As New List(Of String())
            LocalizationArray.Add(New String() {"Value", (0).ToString, (3).ToString, "DefaultText"})
            Return New Business.Reports.MenuRightsCrossTab(LocalizationArray)
        End If

    End Function

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        ' Uses the same ViewOption test as getDatasource, so the template and the data switch
        ' together.
        If ViewOption = ViewOptions.HierarchicalView Then
            Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.ClientMenuRights_CS)
        Else
            Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.ClientMenuRights_CT)
        End If

    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            ' Styles are loaded only for the cross-tab view.
            If ViewOption = ViewOptions.HierarchicalView Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Overrides Sub RegisterDateOptions()

    End Sub

    Public Overrides Sub RegisterGroupingOptions()

    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Lets the user pick several employees.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees)
    End Sub
    Public Overrides Sub RegisterOptions()
        ' Registers ShowAllMenus, which both ShowAllMenu and RegisterVariables read later.
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowAllMenus)
    End Sub
    Public Overrides Sub RegisterOtherOptions()
        ' Offers the ViewOptions values as a radio button list.
        AddOtherOptionsToFilterCriteiraObj(Of ViewOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherRadioButtonList)
    End Sub
    Public Overrides Sub RegisterPrintOptions()
        ' There is only one entry, colour printing. Its enum value is the Integer key and its
        ' lexicon text is the display text.
        Dim PrintingOptions As New List(Of KeyValuePair(Of Integer, String))
        PrintingOptions.Add(New KeyValuePair(Of Integer, String)(PrintOptions.PrintInColors, Lexicon.GetLexiconText(PrintOptions.PrintInColors.ToString)))

        FilterCriteiraObj.PrintOptionsSelection.DataSource = PrintingOptions
        ' These names are the KeyValuePair property names, so the list binds text to Value and
        ' value to Key.
        FilterCriteiraObj.PrintOptionsSelection.TextField = "Value"
        FilterCriteiraObj.PrintOptionsSelection.ValueField = "Key"
        FilterCriteiraObj.PrintOptionsSelection.ValueType = GetType(Integer)
    End Sub


    Public Overrides Sub RegisterSortGroupOptions()

    End Sub

    Public Overrides Sub RegisterSortingOptions()

    End Sub

    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' The hierarchical report's title is used for both views.
            Return GetReportMainTitle(ReportEnum.ClientMenuRights_CS, MainTitleDetailPartEnum.PayMonth)
        End Get

    End Property
    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            Return Lexicon.GetLexiconText("SystemHumanResources")
        End Get

    End Property
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' All three of ClusterCode, PropertyCode and SessionID must be non-empty; one empty
            ' value fails the check.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) Then
                Return False
            End If
            Return True

        End Get
    End Property


    Public Overrides Sub RegisterVariables()
        ReportVariables.Add("ReportMode", "U")
        ' The checkbox images are passed as Base64 strings, because report variables here are text
        ' or flags.
        ReportVariables.Add("Check", Convert.ToBase64String(Raldano.Daltedex.Reports.Functions.GetCheckBoxPic()))
        ReportVariables.Add("Uncheck", Convert.ToBase64String(Raldano.Daltedex.Reports.Functions.GetUnCheckBoxPic()))
        ' Reads the option directly instead of through the cached ShowAllMenu property.
        ReportVariables.Add("ShowAll", IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowAllMenus))
    End Sub
    Public Overrides ReadOnly Property GetStyle As ReportStyle
        Get
            Return ReportStyle.Landscape
        End Get
    End Property
End Class
End Namespace
