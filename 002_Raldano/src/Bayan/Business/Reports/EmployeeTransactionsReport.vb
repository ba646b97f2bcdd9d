' Builds the employee transactions report from the audit log view. getDatasource checks
' ValidFilters, then GetEmployeeTransactionDS calls ST.GetAuditLogView in Transactions mode. The
' query runs from FromDate to the end of the ToDate day and is narrowed by the table, employee and
' action lists. The Register methods fill FilterCriteiraObj with two date pickers, the employee
' and audit-log multi-selections, two print options and two sorting options. Those filter choices
' are later read back by the list properties.
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.General
Imports Raldano.Bayan.Entities.Extensions.LanguageExtensions
Imports Raldano.Bayan.Entities.Extensions
Namespace Bayan.Business.Reports
    Public Class EmployeeTransactionsReport : Inherits BayanReportBase
        Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)

        End Sub
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Invalid filters raise ReportException rather than returning an empty list. The check
            ' also ensures FromDate and ToDate have values before GetEmployeeTransactionDS reads
            ' ToDate.Value.
            If Not ValidFilters Then
                Throw New Entities.Extensions.ReportException
            End If
            ' The result always holds exactly one data source, the audit log rows.
            Dim retList As New List(Of System.Collections.IEnumerable)
            retList.Add(GetEmployeeTransactionDS())

            Return retList
        End Function
        Private _EmployeeNumberList As List(Of String)
        Public ReadOnly Property EmployeeNumberList As List(Of String)
            Get
                ' While employee selection applies, the list is rebuilt from the session on every
                ' read. Otherwise Nothing is returned and the backing field keeps whatever it held
                ' before.
                If Helper.ConsiderSelectionArray(FilterCriteiraObj, MultiSelectionArrays.Employees) Then
                    _EmployeeNumberList = Helper.GetEmployeesArray(DataContext, Me.ClusterCode, Me.PropertyCode, Me.SessionID)
                Else
                    Return Nothing
                End If
                Return _EmployeeNumberList
            End Get
        End Property
        Private _TableNameList As List(Of String)
        Public ReadOnly Property TableNameList As List(Of String)
            Get
                ' Same pattern as EmployeeNumberList, but for audit log tables, and keyed only by
                ' cluster and session, without the property code.
                If Helper.ConsiderSelectionArray(FilterCriteiraObj, MultiSelectionArrays.AuditLogs) Then
                    _TableNameList = Helper.GetAuditLogTablesArray(DataContext, Me.ClusterCode, Me.SessionID)
                Else
                    Return Nothing
                End If
                Return _TableNameList
            End Get
        End Property
        Private _ActionCodeList As List(Of String)
        Public ReadOnly Property ActionCodeList As List(Of String)
            Get
                ' Unlike the two lists above, this one is built on first read and cached for the
                ' life of the report object. Later changes to the filter criteria are therefore
                ' not picked up.
                If _ActionCodeList Is Nothing Then
                    _ActionCodeList = Helper.GetActionTypeList(FilterCriteiraObj, Lexicon.GetLexiconText("Action"))
                End If
                Return _ActionCodeList

            End Get
        End Property
        Private Function GetEmployeeTransactionDS() As List(Of Raldano.Bayan.Entities.Extensions.Views.Setup.General.AuditLog)
            Dim RetDS As List(Of AuditLog)

            ' Stretches ToDate to the last millisecond of its day so the whole day is included.
            ' For example, a ToDate of the 5th at 14:30 becomes the 5th at 00:00, then the 6th at
            ' 00:00, then the 5th at 23:59:59.999.
            Dim ModifiedToDate As DateTime = ToDate.Value
            ModifiedToDate = New DateTime(ModifiedToDate.Year, ModifiedToDate.Month, ToDate.Value.Day)
            ModifiedToDate = ModifiedToDate.AddDays(1)
            ModifiedToDate = ModifiedToDate.AddMilliseconds(-1)
            ' Passes the three lists as the properties above return them, possibly Nothing. The
            ' last two arguments are the date and date-time format patterns.
            RetDS = ST.GetAuditLogView(ClusterCode, PropertyCode, Constants.AuditLogModes.Transactions, FromDate, ModifiedToDate, TableNameList, EmployeeNumberList, ActionCodeList, Nothing, Nothing, Nothing, Nothing, "dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss")
            Return RetDS
        End Function
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Returns Nothing, in line with this report registering no grouping options.
            Return Nothing
        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.EmployeeTransactionReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Sub RegisterDateOptions()
            ' Both dates default to today and may fall outside the period, so the default range
            ' covers a single day.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.FromDate, Today.Date, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ToDate, Today.Date, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub
        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' The flags are combined with Or, so one call registers both the employee and
            ' audit-log selection lists that EmployeeNumberList and TableNameList check.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.AuditLogs)
        End Sub

        Public Overrides Sub RegisterOtherOptions()

        End Sub

        Public Overrides Sub RegisterPrintOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, PrintOptions.PrintInColors)
            AddToFilterCriteiraObj(FilterCriteiraObj, PrintOptions.HideGridLines)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

        End Sub

        Public Overrides Sub RegisterSortingOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.EmployeeTransactionReport, MainTitleDetailPartEnum.FromToDate)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' Cluster, property and session codes plus both dates are required. An empty
                ' string counts as missing just like Nothing.
                If String.IsNullOrEmpty(Me.ClusterCode) OrElse String.IsNullOrEmpty(Me.PropertyCode) OrElse _
                    String.IsNullOrEmpty(Me.SessionID) OrElse Not Me.FromDate.HasValue OrElse Not Me.ToDate.HasValue Then Return False
                Return True
            End Get
        End Property

        Public Overrides Sub RegisterVariables()
            AddDisplayAlternateNamesVariable()
            AddEmployeeNamesModeVariable()
            AddSortByEmployeeNumberVariable()
            AddDateAndTimeFormatVeriables()
        End Sub
        Public Class AuditLogView
            Public Property ActionTypeName As String
            Public Property LogTime As Date
        End Class

    End Class
End Namespace
