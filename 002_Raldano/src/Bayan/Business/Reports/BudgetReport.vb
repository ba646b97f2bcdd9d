' Produces the budget analysis report, run in HR filter mode. The Register methods add the
' report's filter choices: pay month, admin units, the page break, hide-salaries and group-header
' options, a report view and the default print options. getDatasource checks ValidFilters first
' and then returns a single list built by GetAnnualBudgetDiscrepancy. RegisterVariables reads the
' year from PayMonth and the admin level names to build the labels the layout shows. Payroll rows
' and row-number rows are loaded on first use and kept in fields.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Reports
Namespace Bayan.Business.Reports
    Partial Public Class BudgetReport
        Inherits BayanReportBase

        ''' <summary>
        ''' Holds the payroll rows for the report's cluster, property and pay month, filled on first
        ''' read of MonthlyPayRollList.
        ''' </summary>
        Private _MonthlyPayrollList As List(Of MonthlyPayroll)
        Private _BudgetQry As List(Of Budget)
        Private _MovementQry As List(Of EmployeeMovement)
        ''' <summary>
        ''' Holds the fixed rows numbered 1 to 8 that GetRowCountView builds on first read.
        ''' </summary>
        Private _RowCountView As List(Of RowCountView)


        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Stops before any data is read when a filter is missing or the pay month is rejected,
            ' so no partial data source is returned.
            If Not ValidFilters Then Throw New Exception("InvalidFilterException")
            Dim Lists = New List(Of IEnumerable)

            Lists.Add(GetAnnualBudgetDiscrepancy())

            Return Lists
        End Function

        Public ReadOnly Property MonthlyPayRollList As List(Of MonthlyPayroll)
            Get
                ' An empty cached list counts as not yet loaded, so a month with no matching
                ' payroll rows is queried again on every read.
                If _MonthlyPayrollList Is Nothing OrElse _MonthlyPayrollList.Count = 0 Then
                    Dim MonthlyPayrollQry = New MonthlyPayrollPrst(DataContext)
                    ' Keeps only rows that match all three filters; once rows are cached, later
                    ' changes to ClusterCode, PropertyCode or PayMonth are not picked up.
                    _MonthlyPayrollList = MonthlyPayrollQry.GetAll().Where(
                        Function(MP) MP.ClusterCode = ClusterCode And MP.PropertyCode = PropertyCode And
                                     MP.PayMonth = PayMonth).ToList
                End If
                Return _MonthlyPayrollList
            End Get
        End Property

        Public ReadOnly Property GetRowCountView As List(Of RowCountView)
            Get
                If _RowCountView Is Nothing OrElse _RowCountView.Count = 0 Then
                    Dim RowCountViewList = New List(Of RowCountView)()

                    ' Always yields exactly eight rows, with RowNo running from 1 to 8.
                    For I As Integer = 1 To 8
                        RowCountViewList.Add(New RowCountView With {
                             .RowNo = I
                            })
                    Next

                    _RowCountView = RowCountViewList
                End If
                Return _RowCountView
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' The processing method is given an empty names dictionary; only the hide-salaries
            ' flag changes its behaviour here.
            Dim NamesList As New Dictionary(Of ReportControlType, List(Of String))
            Dim HideSalaries As Boolean

            ' Uses the same option check as RegisterVariables, so the processing step and the
            ' layout variable agree on whether salaries are hidden.
            HideSalaries = Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.HideSalaries)

            Return New AnnualBudgetDiscrepanciesProcessingMethod(NamesList, HideSalaries)
        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            ' Loads the stored layout bytes for the Budget_Analysis report.
            Return Functions.GetReprot(ReportEnum.Budget_Analysis)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Sub RegisterDateOptions()
            ' The pay month selector is enabled and accepts months outside the period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing,
                                                                  New ReportAttributes With {
                                                                      .AcceptDateOutsidePeriod = True,
                                                                      .Enable = True
                                                                  }))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Lets the user select from the admin unit lists as filters.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.AdminUnits)
        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideSalaries)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PrintGroupHeadersOnAllPages)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' Adds a report view choice whose values come from ReportType.
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

        End Sub

        Public Overrides Sub RegisterSortingOptions()

        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The main title carries the selected pay month as its detail part.
                Return GetReportMainTitle(ReportEnum.Budget_Analysis, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.None)
            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' Gives False if ClusterCode, PropertyCode or SessionID is null or empty, or if
                ' CheckPayMonth rejects PayMonth; otherwise True.
                Return If(String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse
                          String.IsNullOrEmpty(SessionID) OrElse
                          Not CheckPayMonth(PayMonth), False, True)
            End Get
        End Property

        Public Overrides Sub RegisterVariables()

            ReportVariables.Add("HideSalaries", Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.HideSalaries))
            ' Takes the text after the first slash as the year, so a pay month of the form MM/YYYY
            ' gives YYYY; PayMonth must contain a slash or the index is out of range.
            Dim Year = PayMonth.Split("/"c)(1)
            ReportVariables.Add("Year", Year)
            ' The actual and budget column labels are the lexicon words followed by that year.
            ReportVariables.Add("ActualVar", Lexicon.GetLexiconText("ACTUAL") & " " & Year)
            ReportVariables.Add("BudgetVar", Lexicon.GetLexiconText("BUDGET") & " " & Year)

            ' Key 1 gives the department level name and key 2 the section level name;
            ' SingleOrDefault throws if more than one entry shares a key.
            Dim DepLevelAdminInfo = AdminUnitsLevelName.Where(Function(x) x.Key = 1).Select(Function(x) x.Value).
                   SingleOrDefault
            Dim SecLevelAdminInfo = AdminUnitsLevelName.Where(Function(x) x.Key = 2).Select(Function(x) x.Value).
                   SingleOrDefault
            ' The total labels join each level name with the lexicon word for Total.
            ReportVariables.Add("DepTotalVar", DepLevelAdminInfo.LevelName & " " & Lexicon.GetLexiconText("Total"))
            ReportVariables.Add("SectionTotalVar", SecLevelAdminInfo.LevelName & " " & Lexicon.GetLexiconText("Total"))
        End Sub
    End Class
End Namespace
