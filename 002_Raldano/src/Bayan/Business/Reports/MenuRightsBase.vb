' Two report classes produce the menu-rights report, one grouped by role and one by user group, by
' overriding members of BayanReportBase. Each reads the chosen view option once from
' FilterCriteiraObj and caches it. That single value picks the report template, whether styles
' load, which query fills the data source and whether a MenuRightsCrossTab processing step is
' returned. The Register methods fill FilterCriteiraObj with the show-all-menus option, the
' view-option radio list and one print option, while RegisterVariables hands the report a mode
' letter, two checkbox images as Base64 and the show-all flag. MenuView is a plain key and value
' pair.
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Reports.ReportOptions
Imports Raldano.Bayan.Business.Reports
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.SystemViews
Imports Raldano.Bayan.Entities.Extensions.SystemViews.Rights
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.EntityFramework.Enums
Imports Raldano.Bayan.Resources

Namespace Bayan.Business.Reports

    Partial Public Class MenuRightsByRoleReport
        Inherits BayanReportBase
        ''' <summary>
        ''' Only forwards the connection string and source to the base constructor; no report state
        ''' is set here.
        ''' </summary>
        Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        ''' <summary>
        ''' Returns the raw template bytes: the hierarchical view gets the MenuRightsHierarchical
        ''' template and every other view option falls through to MenuRightsLevels.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            If ViewOption = ViewOptions.HierarchicalView Then
                Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.MenuRightsHierarchical)
            Else
                Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.MenuRightsLevels)
            End If
        End Function

        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' Styles are turned off only for the hierarchical view, so the levels view is the one that
        ''' depends on ReportStyle.MenuRights from GetStyle.
        ''' </summary>
        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                If ViewOption = ViewOptions.HierarchicalView Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property

        ''' <summary>
        ''' The mode letter "U" is what tells the shared templates this is the role report; the
        ''' user-group class passes "G" instead.
        ''' </summary>
        Public Overrides Sub RegisterVariables()
            ReportVariables.Add("ReportMode", "U")

            ' The checkbox images go in as Base64 text, so the template must decode them before
            ' drawing.
            ReportVariables.Add("Check", Convert.ToBase64String(Raldano.Bayan.Reports.Functions.GetCheckBoxPic))
            ReportVariables.Add("Uncheck", Convert.ToBase64String(Raldano.Bayan.Reports.Functions.GetUnCheckBoxPic))

            ' This reads the option straight from FilterCriteiraObj on each call, not through the
            ' cached ShowAllMenu property, so the two can differ if the option changes after
            ' ShowAllMenu is first read.
            ReportVariables.Add("ShowAll", Helper.IsOptionSelected(Me.FilterCriteiraObj, OptionsEnum.ShowAllMenus))
        End Sub

        ''' <summary>
        ''' Nothing until the first read of ViewOption, which fills it from the filter criteria;
        ''' after that the same value is returned for the life of the object.
        ''' </summary>
        Private _ViewOptions As ViewOptions?
        Public ReadOnly Property ViewOption() As ViewOptions
            Get
                If Not _ViewOptions.HasValue Then
                    _ViewOptions = Helper.GetViewOptions(FilterCriteiraObj)
                End If
                Return _ViewOptions
            End Get
        End Property
        ''' <summary>
        ''' Lazy cache for ShowAllMenu, filled on first read and never refreshed.
        ''' </summary>
        Private _ShowAllMenu As Boolean?
        Public ReadOnly Property ShowAllMenu() As Boolean
            Get
                If Not _ShowAllMenu.HasValue Then
                    _ShowAllMenu = Helper.IsOptionSelected(Me.FilterCriteiraObj, OptionsEnum.ShowAllMenus)
                End If
                Return _ShowAllMenu
            End Get
        End Property

        ''' <summary>
        ''' Throws ReportException when ValidFilters is false. Otherwise it returns a list holding
        ''' exactly one data set, the hierarchical rights list or the levels list, chosen by the
        ''' cached ViewOption.
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            If Not ValidFilters Then
                Throw New ReportException
            End If
            Dim Result As New List(Of IEnumerable)()
            If ViewOption = ViewOptions.HierarchicalView Then
                Result.Add(GetMenuRightsByRules())
            Else
                Result.Add(GetMenuRightsLevelsByRules())
            End If
            Return Result
        End Function

        ''' <summary>
        ''' For the hierarchical view the empty branch falls through to Return Nothing, so no
        ''' processing method is applied. Any other view gets a MenuRightsCrossTab built from a
        ''' single descriptor row whose first entry names the "Value" field and whose other entries
        ''' are passed through as given.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            If ViewOption = ViewOptions.HierarchicalView Then
            Else
                Dim data As New List(Of String())
                data.Add(New String() {"Value", 0.ToString(), 3.ToString(), ""})
                Return New MenuRightsCrossTab(data)
            End If
            Return Nothing
        End Function

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return Lexicon.GetLexiconText("SystemHumanResources")
            End Get
        End Property

        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' The title is built from the hierarchical role report entry regardless of which
                ' view is selected.
                Return GetReportMainTitle(ReportEnum.MenuRightsByRoleHiearical, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        ''' <summary>
        ''' This report offers no multi-selection, date, sorting, sort-group or grouping choices, so
        ''' these registration hooks add nothing to the filter criteria.
        ''' </summary>
        Public Overrides Sub RegisterMultiSelectionOptions()
            'Do Nothing
        End Sub

        Public Overrides Sub RegisterDateOptions()
            'Do Nothing
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            'Do Nothing
        End Sub
        Public Overrides Sub RegisterSortGroupOptions()
            'Do Nothing
        End Sub
        Public Overrides Sub RegisterGroupingOptions()
            'Do Nothing
        End Sub

        ''' <summary>
        ''' Builds a one-entry list whose key is the integer value of PrintInColors and whose text
        ''' is the lexicon entry looked up by that enum member's name. TextField "Value" and
        ''' ValueField "Key" match the KeyValuePair property names, and ValueType Integer makes the
        ''' selection come back as that integer.
        ''' </summary>
        Public Overrides Sub RegisterPrintOptions()
            Dim Result As New List(Of KeyValuePair(Of Integer, String))
            Result.Add(New KeyValuePair(Of Integer, String)(PrintOptions.PrintInColors, Lexicon.GetLexiconText(PrintOptions.PrintInColors.ToString())))
            FilterCriteiraObj.PrintOptionsSelection.DataSource = Result
            FilterCriteiraObj.PrintOptionsSelection.TextField = "Value"
            FilterCriteiraObj.PrintOptionsSelection.ValueField = "Key"
            FilterCriteiraObj.PrintOptionsSelection.ValueType = GetType(Integer)
        End Sub
        ''' <summary>
        ''' Offers the ViewOptions enum as a radio button list on the same FilterCriteiraObj that
        ''' ViewOption later reads through Helper.GetViewOptions.
        ''' </summary>
        Public Overrides Sub RegisterOtherOptions()
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ViewOptions)(FilterCriteiraObj, _
                             OtherOptionsEnum.OtherRadioButtonList)
        End Sub

        ''' <summary>
        ''' Registers the show-all-menus option that RegisterVariables and ShowAllMenu later check.
        ''' </summary>
        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowAllMenus)
        End Sub

        ''' <summary>
        ''' True only when ClusterCode, PropertyCode and SessionID all hold text; a null or empty
        ''' value in any one of them makes getDatasource throw.
        ''' </summary>
        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) Then
                    Return False
                End If
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property GetStyle() As ReportStyle
            Get
                Return ReportStyle.MenuRights
            End Get
        End Property
    End Class

    Partial Public Class MenuRightsByUserGroupReport
        Inherits BayanReportBase
        Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides Function LoadReport() As Byte()
            If ViewOption = ViewOptions.HierarchicalView Then
                Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.MenuRightsHierarchical)
            Else
                Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.MenuRightsLevels)
            End If
        End Function

        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                If ViewOption = ViewOptions.HierarchicalView Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property

        ''' <summary>
        ''' "G" marks the user-group mode for the shared templates, in contrast to "U" in the role
        ''' report.
        ''' </summary>
        Public Overrides Sub RegisterVariables()
            ReportVariables.Add("ReportMode", "G")

            ReportVariables.Add("Check", Convert.ToBase64String(Raldano.Bayan.Reports.Functions.GetCheckBoxPic))
            ReportVariables.Add("Uncheck", Convert.ToBase64String(Raldano.Bayan.Reports.Functions.GetUnCheckBoxPic))

            ReportVariables.Add("ShowAll", Helper.IsOptionSelected(Me.FilterCriteiraObj, OptionsEnum.ShowAllMenus))
        End Sub

        ''' <summary>
        ''' Filled on the first ViewOption read and kept afterward, so the template, styles, data
        ''' and processing choice all use one view for this object.
        ''' </summary>
        Private _ViewOptions As ViewOptions?
        Public ReadOnly Property ViewOption() As ViewOptions
            Get
                If Not _ViewOptions.HasValue Then
                    _ViewOptions = Helper.GetViewOptions(FilterCriteiraObj)
                End If
                Return _ViewOptions
            End Get
        End Property
        Private _ShowAllMenu As Boolean?
        Public ReadOnly Property ShowAllMenu() As Boolean
            Get
                If Not _ShowAllMenu.HasValue Then
                    _ShowAllMenu = Helper.IsOptionSelected(Me.FilterCriteiraObj, OptionsEnum.ShowAllMenus)
                End If
                Return _ShowAllMenu
            End Get
        End Property

        ''' <summary>
        ''' Same guard and single-element result as the role report, but filled from the user-group
        ''' queries.
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            If Not ValidFilters Then
                Throw New ReportException
            End If
            Dim Result As New List(Of IEnumerable)()
            If ViewOption = ViewOptions.HierarchicalView Then
                Result.Add(GetMenuRightsByUserGroups())
            Else
                Result.Add(GetMenuRightsLevelsByUserGroups())
            End If
            Return Result
        End Function

        ''' <summary>
        ''' Here the hierarchical branch returns Nothing explicitly; the levels view gets the same
        ''' one-row MenuRightsCrossTab descriptor as the role report.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            If ViewOption = ViewOptions.HierarchicalView Then
                Return Nothing
            Else
                Dim data As New List(Of String())
                data.Add(New String() {"Value", 0.ToString(), 3.ToString(), ""})
                Return New MenuRightsCrossTab(data)
            End If
        End Function

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return Lexicon.GetLexiconText("SystemHumanResources")
            End Get
        End Property

        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' Uses the hierarchical user-group report entry for the title in both views.
                Return GetReportMainTitle(ReportEnum.MenuRightsByUserGroupHiearical, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides Sub RegisterMultiSelectionOptions()
            'Do Nothing
        End Sub

        Public Overrides Sub RegisterDateOptions()
            'Do Nothing
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            'Do Nothing
        End Sub
        Public Overrides Sub RegisterSortGroupOptions()
            'Do Nothing
        End Sub
        Public Overrides Sub RegisterGroupingOptions()
            'Do Nothing
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Dim Result As New List(Of KeyValuePair(Of Integer, String))
            Result.Add(New KeyValuePair(Of Integer, String)(PrintOptions.PrintInColors, Lexicon.GetLexiconText(PrintOptions.PrintInColors.ToString())))
            FilterCriteiraObj.PrintOptionsSelection.DataSource = Result
            FilterCriteiraObj.PrintOptionsSelection.TextField = "Value"
            FilterCriteiraObj.PrintOptionsSelection.ValueField = "Key"
            FilterCriteiraObj.PrintOptionsSelection.ValueType = GetType(Integer)
        End Sub
        Public Overrides Sub RegisterOtherOptions()
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ViewOptions)(FilterCriteiraObj, _
                             OtherOptionsEnum.OtherRadioButtonList)
        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowAllMenus)
        End Sub

        ''' <summary>
        ''' The same three values must be non-empty here as in the role report before any data is
        ''' loaded.
        ''' </summary>
        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) Then
                    Return False
                End If
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property GetStyle() As ReportStyle
            Get
                Return ReportStyle.MenuRights
            End Get
        End Property
    End Class

#Region "View"

    ''' <summary>
    ''' Simple string key and value pair; no code shown here creates or reads it.
    ''' </summary>
    Public Class MenuView
        Public Property Key As String
        Public Property Value As String
    End Class

#End Region

End Namespace
