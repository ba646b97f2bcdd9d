' Builds the time-keeping attendance error log report by overriding the report base with its
' registered filters, titles and layout. getDatasource checks ValidFilters first and then calls
' GetAttendanceErrorLogDS. That method joins the stored error log rows with FilterView on cluster,
' property and employee number. It projects each match into an AttendanceErrorLogView whose name
' and error text follow DisplayAlternateNames and EmployeeNamesMode. The SortBy variable carries
' the sorting choice that RegisterSortingOptions makes available.
Imports System.Collections.Generic
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Business.PR

Namespace Daltedex.Business.Reports

    Public Class AttendanceErrorLogReport
        Inherits DaltedexReportBase


        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.TK
            End Get
        End Property

        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)

            ' Missing filters stop the call with a ReportException before any data is read.
            If ValidFilters = False Then
                Throw New ReportException()
            End If

            ' The returned list always holds exactly one data source, the log view list built
            ' below.
            Dim ls_o As List(Of System.Collections.IEnumerable) = New List(Of System.Collections.IEnumerable)

            Dim LateView As List(Of Reports.ReportViews.AttendanceErrorLogView)

            LateView = GetAttendanceErrorLogDS()


            ls_o.Add(LateView)

            Return ls_o

        End Function


        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)

        End Sub

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Nothing is passed as the excluded-control map for the data band processing method.
            Dim EmptyExcludedControlItems As Dictionary(Of ReportControlType, List(Of String)) = Nothing
            Dim ReportProcessingMethod As New BaseReportProcessingDataBandMethod(EmptyExcludedControlItems)
            Return ReportProcessingMethod
        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property


        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.RP_TK_AttendanceErrorLog)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Sub RegisterDateOptions()
            ' Two date modes are offered: a from-to range and a single day. Both are enabled and
            ' both accept dates outside the period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.FromToDateSelection, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.Day, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))

        End Sub

        Public Overrides Sub RegisterGroupingOptions()
        End Sub


        Public Overrides Sub RegisterMultiSelectionOptions()
            ' The two flags are combined with a bitwise Or, so one call registers both the
            ' employee list and the employee type list.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes)
        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()

        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Employee number is registered before employee name, which sets the order of the two
            ' sort choices.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides Sub RegisterVariables()
            ' The chosen sort option reaches the report layout as text under the name SortBy.
            ReportVariables.Add("SortBy", Helper.GetSortByOption(FilterCriteiraObj).ToString)
        End Sub


        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.RP_TK_AttendanceErrorLog, MainTitleDetailPartEnum.FromToDate)

            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)

            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' All five values must be present. An empty string counts as missing, just as
                ' Nothing does.
                If String.IsNullOrEmpty(ClusterCode) _
               OrElse String.IsNullOrEmpty(PropertyCode) _
               OrElse String.IsNullOrEmpty(SessionID) _
               OrElse Not FromDate.HasValue _
               OrElse Not ToDate.HasValue Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Private Function GetAttendanceErrorLogDS() As List(Of Reports.ReportViews.AttendanceErrorLogView)

            ' This is an inner join, so a log row is dropped unless its cluster, property and
            ' employee number all match one FilterView row. A row matching several FilterView rows
            ' appears once per match.
            Dim Logs = From EL In New DbContext.TKErrorLogPrst(DataContext).GetAll() _
                       Join F In FilterView _
                       On EL.ClusterCode Equals F.ClusterCode And _
                       EL.PropertyCode Equals F.PropertyCode And _
                       EL.EmployeeNumber Equals F.EmployeeNumber _
                       Select New Reports.ReportViews.AttendanceErrorLogView With {
                                .ClusterCode = EL.ClusterCode,
                                .PropertyCode = EL.PropertyCode,
                               .EmployeeNumber = EL.EmployeeNumber,
                               .TKErrorCode = EL.TKErrorCode,
                               .EmployeeName = If(EL.EmployeeNumber Is Nothing, Nothing, If(DisplayAlternateNames,
                                                            If((EmployeeNamesMode = EmployeeNamesModeEnum.Short), EL.Employee.EmployeeShortNameAlternate, If((EmployeeNamesMode = EmployeeNamesModeEnum.Full), EL.Employee.EmployeeFullNameAlternate, EL.Employee.EmployeeStandardNameAlternate)),
                                                            If((EmployeeNamesMode = EmployeeNamesModeEnum.Short), EL.Employee.EmployeeShortName, If((EmployeeNamesMode = EmployeeNamesModeEnum.Full), EL.Employee.EmployeeFullName, EL.Employee.EmployeeStandardName)))),
                               .TKErrorDiscreption = If(EL.TKErrorCode Is Nothing, Nothing, If(DisplayAlternateNames, EL.TKError.TKErrorDescriptionAlternate, EL.TKError.TKErrorDescription)),
                               .DateLog = EL.LogDate,
                               .TimeLog = EL.LogDate.ToString.Substring(10),
                               .TKNumber = EL.TKNumber
                            }

            ' ToList runs the query once here, so the caller receives materialized rows rather
            ' than a deferred query.
            Return Logs.ToList

        End Function

    End Class

End Namespace
