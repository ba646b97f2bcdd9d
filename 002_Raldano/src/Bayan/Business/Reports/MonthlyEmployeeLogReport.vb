' Builds the monthly employee log report from the audit log. For the selected pay month it works
' out a time window that runs from the previous month's posting to the current month's posting, or
' to its last trial date if the month is not posted. It then asks ST for the by-document audit log
' view of the cluster's default tables in that window. All the data work happens in getDatasource
' after ValidFilters passes. The Register methods add only the pay month selection, signatures,
' print and sorting options, and RegisterVariables supplies the name, sorting and date format
' variables.
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities.Extensions
Imports Constants = Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.Reports
    Public Class MonthlyEmployeeLogReport
        Inherits BayanReportBase

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of IEnumerable)
            If Not ValidFilters Then
                Throw New ReportException()
            End If
            Dim datasource As New Generic.List(Of IEnumerable)

            Dim PayrollMonth = Me.ST.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)

            ' PayMonth is read as MM/yyyy: characters 0 and 1 give the month and characters 3 to 6
            ' give the year.
            Dim FromDate As New DateTime(CInt(PayMonth.Substring(3, 4)), CInt(PayMonth.Substring(0, 2)), 1)

            ' The day before the first of the month always falls in the previous month, which
            ' handles the year rollover. A January pay month yields December of the prior year,
            ' written as "12/" plus that year. PadLeft keeps the month two digits wide, so month 3
            ' becomes "03".
            Dim ToDate = FromDate.AddDays(-1)
            Dim PreviousPayMonth = ToDate.Month.ToString().PadLeft(2, "0"c) + "/" + ToDate.Year.ToString()
            Dim PreviousPayrollMonth = Me.ST.GetPayrollMonth(ClusterCode, PropertyCode, PreviousPayMonth)
            Dim BeginDate As System.DateTime? = Nothing
            ' Without a previous payroll month, BeginDate stays Nothing and the window has an open
            ' start. Otherwise the window starts at the previous month's posting time.
            If PreviousPayrollMonth Is Nothing Then
                BeginDate = Nothing
            Else
                BeginDate = PreviousPayrollMonth.PostedOn
            End If
            Dim EndDate As System.DateTime? = Nothing
            ' A posted month ends the window at its posting time, while an unposted month ends it
            ' at its last trial date.
            If PayrollMonth.Posted Then
                EndDate = PayrollMonth.PostedOn
            Else
                EndDate = PayrollMonth.LastTrialDate
            End If
            Dim AuditLogTablePrst As New AuditLogTablePrst(Me.DataContext)
            ' Only the audit tables marked IsDefault for this cluster are searched.
            Dim TableList = (From LT In AuditLogTablePrst.GetAll() _
                                               Where LT.ClusterCode = ClusterCode And LT.IsDefault _
                                               Select LT.TableName).ToList()

            ' Requests the log by document between BeginDate and EndDate, with dates formatted
            ' dd/MM/yyyy and timestamps dd/MM/yyyy HH:mm:ss. The remaining filters are passed as
            ' Nothing.
            datasource.Add(Me.ST.GetAuditLogView(ClusterCode, PropertyCode, Constants.AuditLogModes.ByDocument, BeginDate, EndDate, TableList, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss"))
            Return datasource

        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return GetReprot(ReportEnum.MonthlyEmployeeLogReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) _
          OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth) Then
                    Return False
                End If
                Return True
            End Get
        End Property


        Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Private Function GetEmployeeLogDS() As System.Collections.Generic.List(Of Object)

            Return Nothing

        End Function

#Region "Register Options"
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' No processing method is supplied for this report.
            Return Nothing
        End Function

        ''' <summary>
        ''' Like the deductions report, only the pay month date selection is registered, because the
        ''' log range comes from the postings.
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()
            FilterCriteiraObj.DateSelectionList.Add(
            New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub
        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()

        End Sub

        Public Overrides Sub RegisterOptions()

        End Sub
        Public Overrides Sub RegisterOtherOptions()
            AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
        End Sub

        ''' <summary>
        ''' Only colour printing and A3 paper size are registered here, not the default print option
        ''' set the deductions report uses.
        ''' </summary>
        Public Overrides Sub RegisterPrintOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, PrintOptions.PrintInColors)
            AddToFilterCriteiraObj(FilterCriteiraObj, PrintOptions.A3PaperSize)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

#End Region


#Region "ReportTitleInformation"

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return MyBase.GetReportMainTitle(ReportEnum.MonthlyEmployeeLogReport, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property
        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                ' The second subtitle shows document status only, and there is no first subtitle.
                Return MyBase.GetSubTitle(SubTitle2Enum.DocumentStatus)
            End Get
        End Property
#End Region

#Region "ApplyLexicon"
        Public Overrides ReadOnly Property ApplyLexicon As Boolean
            Get
                Return True
            End Get
        End Property

#End Region

#Region "Sign"
        Public Overrides ReadOnly Property LoadSignatures As Boolean
            Get
                Return True
            End Get
        End Property

#End Region

#Region "Variables"
        Public Overrides Sub RegisterVariables()
            ' Registers the variables the report layout reads for alternate names, employee name
            ' mode, sorting by employee number and the date and time formats.
            AddDisplayAlternateNamesVariable()
            AddEmployeeNamesModeVariable()
            AddSortByEmployeeNumberVariable()
            AddDateAndTimeFormatVeriables()
        End Sub
#End Region

    End Class


End Namespace
