' Builds the data for a report listing employees who hold one chosen allowance within a single
' cluster and property. getDatasource first checks ValidFilters, then
' GetEmployeesEligibleForAllowanceDS narrows employees through the filter view, joins them to that
' allowance's records, adds three-level admin unit details and fills in currency names and
' formats. The allowance code is read from the filter criteria object under the same lexicon text
' that RegisterOtherOptions uses for its combo box, so that option must be registered and chosen
' before the data is built. The Register overrides add the filters, groupings, sort keys and print
' options to FilterCriteiraObj.
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports
Public Class EmployeesEligibleForAllowanceReport
    Inherits DaltedexReportBase

    ''' <summary>
    ''' Cache for the allowance code read from the filter criteria; it is filled lazily by the
    ''' AllowanceCode getter.
    ''' </summary>
    Dim _AllowanceCode As String
    Public ReadOnly Property AllowanceCode() As String
        Get
            ' Only a non-empty value is cached. If the lookup returns nothing, every later read
            ' queries FilterCriteiraObj again, so a choice made afterwards is still picked up.
            If String.IsNullOrEmpty(_AllowanceCode) Then
                _AllowanceCode = Helper.GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("Allowance"))
            End If
            Return _AllowanceCode
        End Get
    End Property

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property

    ''' <summary>
    ''' Works in stages: it filters employees through the filter view, inner-joins them to the
    ''' chosen allowance's records, then inner-joins again to admin unit details. Each join can drop
    ''' rows, and the allowance join can also multiply them. Currency display fields are filled
    ''' last, in place.
    ''' </summary>
    Private Function GetEmployeesEligibleForAllowanceDS() As List(Of EmployeesEligibleForAllowanceView)
        Dim nStartTime As DateTime = Now

        Dim AllEmployees = HR.GetEmployees(ClusterCode, PropertyCode, True)
        Dim DataStore = New EmployeeAllowancePrst(DataContext)

        ' This query is deferred, so it runs only when FinalDS calls ToList. It keeps the
        ' allowance rows of the report's cluster and property whose code equals AllowanceCode.
        Dim AllowanceDS = (From allowance In DataStore.GetAll
                        Where allowance.ClusterCode = ClusterCode And allowance.PropertyCode = PropertyCode And allowance.AllowanceCode = AllowanceCode)

        ' Inner join: employees whose cluster, property, employee type and unit have no match in
        ' the filter view are dropped here. The view holds one row per employee, so each employee
        ' is matched to its own row.
        Dim EmployeesDS = (From E In AllEmployees
             Join F In GetFilterView() On E.ClusterCode Equals F.ClusterCode And E.PropertyCode Equals F.PropertyCode And E.EmployeeTypeCode Equals F.EmployeeTypeCode And E.UnitID Equals F.UnitID And E.EmployeeNumber Equals F.EmployeeNumber)

        ' The join yields one row per matching employee and allowance pair. An employee with two
        ' records of this allowance, for example with different start dates, appears twice.
        ' CurrencyName and CurrencyFormat are not set here.
        Dim FinalDS = (From tmp In EmployeesDS
                          Join allowance In AllowanceDS On tmp.E.ClusterCode Equals allowance.ClusterCode And tmp.E.PropertyCode Equals allowance.PropertyCode And tmp.E.EmployeeNumber Equals allowance.EmployeeNumber
                          Select New EmployeesEligibleForAllowanceView With {.ClusterCode = tmp.E.ClusterCode, .PropertyCode = tmp.E.PropertyCode, .EmployeeNumber = tmp.E.EmployeeNumber,
                                                                              .CurrencyCode = tmp.E.CurrencyCode, .AllowanceCode = allowance.AllowanceCode, .AllowanceName = If(DisplayAlternateNames, allowance.Allowance.AllowanceNameAlternate, allowance.Allowance.AllowanceName), .AllowanceAmount = allowance.AllowanceAmount,
                                                                              .StartDate = allowance.StartDate, .EndDate = allowance.EndDate}).ToList

        ' Employees missing from EmployeesInThreeLevelAdminUnits are dropped. CurrencyCode is
        ' taken from the unit data, while CurrencyName and CurrencyFormat copy EA's unset values.
        ' Those are filled by the loop below.
        Dim EmployeesDetailsInfoDS = (From EA In FinalDS
                        Join ET In EmployeesInThreeLevelAdminUnits On EA.ClusterCode Equals ET.ClusterCode And EA.PropertyCode Equals ET.PropertyCode And EA.EmployeeNumber Equals ET.EmployeeNumber
                        Select New EmployeesEligibleForAllowanceView With {.ClusterCode = EA.ClusterCode,
                                                                           .PropertyCode = EA.PropertyCode,
                                                                           .EmployeeNumber = EA.EmployeeNumber,
                                                                           .EmployeeName = ET.EmployeeName,
                                                                           .UnitCode = ET.UnitCode,
                                                                           .UnitName = ET.UnitName,
                                                                           .RecordOrder = ET.RecordOrder,
                                                                           .Level1UnitCode = ET.Level1UnitCode,
                                                                           .Level1UnitName = ET.Level1UnitName,
                                                                           .Level1RecordOrder = ET.Level1RecordOrder,
                                                                           .Level2UnitCode = ET.Level2UnitCode,
                                                                           .Level2UnitName = ET.Level2UnitName,
                                                                           .Level2RecordOrder = ET.Level2RecordOrder,
                                                                           .Level3UnitCode = ET.Level3UnitCode,
                                                                           .Level3UnitName = ET.Level3UnitName,
                                                                           .Level3RecordOrder = ET.Level3RecordOrder,
                                                                           .CurrencyCode = ET.CurrencyCode,
                                                                           .CurrencyName = EA.CurrencyName,
                                                                           .CurrencyFormat = EA.CurrencyFormat,
                                                                           .AllowanceCode = EA.AllowanceCode,
                                                                           .AllowanceName = EA.AllowanceName,
                                                                           .AllowanceAmount = EA.AllowanceAmount,
                                                                           .StartDate = EA.StartDate,
                                                                           .EndDate = EA.EndDate}).ToList


        ' Currency list whose names follow DisplayAlternateNames, as the allowance names above do.
        Dim Currencies = Helper.GetCurrencyView(DataContext,
                                                            DisplayAlternateNames)
        Dim Index As Integer

        For Each Employee In EmployeesDetailsInfoDS
            ' This is a linear search for each row. If Currencies holds codes A and B in that
            ' order and the row's code is B, Index is 1 and both fields are copied. A code not in
            ' the list gives -1 and leaves the fields unset.
            Index = Currencies.FindIndex(Function(x) x.CurrencyCode = Employee.CurrencyCode)
            If Index > -1 Then
                Employee.CurrencyName = Currencies(Index).CurrencyName
                Employee.CurrencyFormat = Currencies(Index).CurrencyFormat
            End If
        Next
        Dim nEndTime As DateTime = Now
        Dim nInterval As TimeSpan = (nEndTime.Subtract(nStartTime))
        Dim InSeconds = nInterval.TotalMilliseconds
        Return EmployeesDetailsInfoDS
    End Function




    ''' <summary>
    ''' Returns a list with a single entry, the employee rows. When the filters are incomplete, it
    ''' throws ReportException before any query runs.
    ''' </summary>
    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New ReportException()
        End If

        Dim ds As New List(Of System.Collections.IEnumerable)
        Dim EmployeesEligibleForAllowanceDS = GetEmployeesEligibleForAllowanceDS()

        ds.Add(EmployeesEligibleForAllowanceDS)

        Return ds
    End Function

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' The loop runs once and serves only as a block that Exit Do can leave early. RetVal
            ' becomes 0 only when every check passes. For example, with ClusterCode set but
            ' PropertyCode empty, it exits at the second check with RetVal 1, and the property
            ' returns False.
            Dim RetVal As Integer = 1
            Do While 1 = 1
                RetVal = 1

                'Check For Missing ClusterCode
                If String.IsNullOrEmpty(ClusterCode) Then
                    Exit Do
                End If

                'Check For Missing PropertyCode
                If String.IsNullOrEmpty(PropertyCode) Then
                    Exit Do
                End If

                'Check For Missing SessionID
                If String.IsNullOrEmpty(SessionID) Then
                    Exit Do
                End If

                'Check For Missing Allowance
                If String.IsNullOrEmpty(AllowanceCode) Then
                    Exit Do
                End If

                'Everything Seems To Be Fine!!
                RetVal = 0

                Exit Do
            Loop
            Return (RetVal = 0)
        End Get
    End Property
    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)

    End Sub
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Function LoadReport() As Byte()
        ' Loads the stored report definition for this report's enum value as bytes.
        Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.EmployeesEligibleForAllowance)
    End Function
    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' A new processing method is created on every call, and it is given Nothing as its
        ' argument.
        Return New CurrencyAndThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(Nothing)
    End Function

    ''' <summary>
    ''' Left empty, so this report registers no date options.
    ''' </summary>
    Public Overrides Sub RegisterDateOptions()

    End Sub
    Public Overrides Sub RegisterGroupingOptions()
        ' The enum values are combined with Or, which offers the three admin unit levels and the
        ' employee as grouping choices together.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Employee types and admin units can each be multi-selected. These selections feed the
        ' filter view used in the employee join.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
    End Sub

    Public Overrides Sub RegisterOptions()
        ' Adds two display options: printing group headers on every page and using Hijri dates.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PrintGroupHeadersOnAllPages)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub
    ''' <summary>
    ''' The allowance the report lists, offered under the lexicon text "Allowance" that AllowanceCode reads back:
    ''' one choice per allowance of the property, its code as both text and value (the chosen text is the value read).
    ''' </summary>
    Public Overrides Sub RegisterOtherOptions()
        Helper.AddOtherOptionsToFilterCriteiraObj(FilterCriteiraObj, Helper.GetFilterSourceView(Of String, String)(ST.GetAllowances(ClusterCode, PropertyCode).Select(Function(A) New With {.Key = A.AllowanceCode, .Value = A.AllowanceCode}).ToList()), OtherOptionsEnum.ComboBox, Lexicon.GetLexiconText("Allowance"))
    End Sub
    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortingOptions()
        ' Offers sorting by employee number and by employee name, registered in that order.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub
    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' The title comes from this report's enum value, with no detail part appended.
            Return GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.EmployeesEligibleForAllowance, MainTitleDetailPartEnum.None)
        End Get
    End Property


    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            ' The first subtitle describes the employee types selected in the filters.
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

End Class
End Namespace
