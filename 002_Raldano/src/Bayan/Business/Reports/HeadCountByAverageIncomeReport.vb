' Defines a payroll-mode report that counts employees by average income. It registers its filter
' choices: the pay month, Hijri dates, gross or basic salary, and a rank step that defaults to
' 100. It checks those filters, then builds its data source as two collections: the report rows
' first and the descriptions second. RankStep is read from the filter criteria the first time it
' is requested and cached after that. The report layout is loaded from the report enum, and a
' data-band method processes the data. getDatasource throws ReportException unless ValidFilters is
' true.
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.Reports
Partial Public Class HeadCountByAverageIncomeReport
    Inherits BayanReportBase
    ''' <summary>
    ''' Cache behind RankStep. It stays Nothing until the first read, and after that the same value
    ''' is returned for the life of the object, so later changes to the filter criteria do not reach
    ''' it.
    ''' </summary>
    Dim _RankStep As Int32?
    Public ReadOnly Property RankStep As Integer
        Get
            If Not _RankStep.HasValue Then
                ' The lexicon text passed here is the same text used as the caption when the rank
                ' step option is registered in RegisterOtherOptions.
                _RankStep = Helper.GetRankStep(Me.FilterCriteiraObj, Lexicon.GetLexiconText("RankStep"))
            End If

            Return _RankStep.Value
        End Get
    End Property
    Public Overrides ReadOnly Property MainViews As System.Collections.Generic.List(Of String)
        Get
            Dim V As New List(Of String)
            ' The view is identified by its type's Name, so renaming the view class changes this
            ' string.
            V.Add(GetType(ReportViews.HeadCountByAverageIncomeReportView).Name)

            Return V
        End Get
    End Property

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New ReportException()
        End If
        ' Order matters: consumers reading by position get the data rows at index 0 and the
        ' descriptions at index 1.
        Dim DCollection As New List(Of IEnumerable)
        Dim Data = DSForHeadCountByAverageIncomeRpt()
        Dim Descriptions As List(Of ReportViews.HeadCountDescritpionView) = DSForHeadCountByAverageIncomeDescription()
        DCollection.Add(Data)
        DCollection.Add(Descriptions)
        Return DCollection
    End Function

    ''' <summary>
    ''' Private row shape that pairs an employee's salary and exchange rates with a rank and its
    ''' lower and upper limits.
    ''' </summary>
    Private Class AverageIncomeHeadCountView
        Public Property ClusterCode As String
        Public Property Propertycode As String
        Public Property EmployeeNumber As String
        Public Property EmployeesCount As Integer
        Public Property Salary As Decimal?
        Public Property ExchangeRate As Double?
        Public Property MasterExchangeRate As Double?
        Public Property Rank As Integer
        Public Property LowerLimit As Integer
        Public Property UpperLimit As Integer
    End Class

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Cluster, property and session must be non-empty, the user id must be non-zero, and
            ' CheckPayMonth must accept the pay month. If any check fails, getDatasource throws.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse (String.IsNullOrEmpty(SessionID) OrElse UserID = 0) OrElse Not CheckPayMonth(PayMonth) Then
                Return False

            End If

            Return True
        End Get
    End Property

    Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.HeadCountByAverageIncomeReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' The data-band processing method is built with Nothing as its argument.
        Return New BaseReportProcessingDataBandMethod(Nothing)
    End Function

    Public Overrides Sub RegisterDateOptions()
        ' The pay month is the only date option, and AcceptDateOutsidePeriod is set on it.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    ''' <summary>
    ''' Grouping, multi-selection, sort-group and sorting registrations are empty, so this report
    ''' offers none of those choices.
    ''' </summary>
    Public Overrides Sub RegisterGroupingOptions()
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
    End Sub

    Public Overrides Sub RegisterOptions()
        AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        ' Both salary choices go into the same OtherRadioButtonList, with gross registered before
        ' basic.
        AddOtherOptionsToFilterCriteiraObj(Of SalaryOption)(Me.FilterCriteiraObj, OtherOptionsEnum.OtherRadioButtonList, SalaryOption.GrossSalary)
        AddOtherOptionsToFilterCriteiraObj(Of SalaryOption)(Me.FilterCriteiraObj, OtherOptionsEnum.OtherRadioButtonList, SalaryOption.BasicSalary)
        ' An integer spin option with a default of 100, which the RankStep property reads back.
        FilterCriteiraObj.OtherOptionsSelectionList.Add(New FilterSelection(Of OtherOptionsEnum)(OtherOptionsEnum.RankStep, 100, New ReportAttributes() With {.Enable = True, .SpinNumberType = SpinNumberType.Integer}, Lexicon.GetLexiconText("RankStep")))
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        RegisterDefaultPrintOptions(Me.FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
    End Sub

    Public Overrides Sub RegisterSortingOptions()
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.HeadCountByAverageIncomeReport, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
End Class

End Namespace
