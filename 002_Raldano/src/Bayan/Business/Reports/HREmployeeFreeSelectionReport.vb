' Builds an employee-information report. It registers the date, grouping, multi-selection,
' single-value, option, print and sort choices on FilterCriteiraObj, then reads the chosen values
' back through lazily cached properties. getDatasource throws unless cluster, property and session
' are all set; otherwise it returns a one-element list holding the result of GetFreeSelectionDS.
' The in-this-month flag, read through CurrentInaMonth, decides whether FilterMode reports Payroll
' or HR. Each cached property keeps whatever it finds on its first read, so FilterCriteiraObj must
' already hold the registered options when these properties are first read.
Imports EF = Raldano.Bayan.EntityFramework.Entities
Imports Raldano.Bayan.Business.HR

Namespace Bayan.Business.Reports
    Partial Public Class HREmployeeFreeSelectionReport
        Inherits BaseReportBuilder

        ''' <summary>
        ''' Each code field is paired with a HasValue flag, so a lookup that yields Nothing is still
        ''' cached. A Nothing check on the string alone would repeat the lookup on every read.
        ''' </summary>
        Private _GradeCode As String
        Private _GradeCodeHasValue As Boolean
        Private _MaritalStateCode As String
        Private _MaritalStateCodeHasValue As Boolean
        Private _GenderCode As String
        Private _GenderCodeHasValue As Boolean
        Private _BloodTypeCode As String
        Private _BloodTypeCodeHasValue As Boolean
        Private _NationalityCode As String
        Private _NationalityCodeHasValue As Boolean
        Private _ReligionCode As String
        Private _ReligionCodeHasValue As Boolean
        ''' <summary>
        ''' This is Nullable so that Nothing can mean "not yet read", which is distinct from a read
        ''' value of False.
        ''' </summary>
        Private _CurrentInaMonth As Nullable(Of Boolean)

        Public ReadOnly Property GradeCode As String
            Get
                ' The flag is set before the lookup runs. If GetStringSingleValue throws,
                ' _GradeCode stays Nothing and later reads return Nothing without retrying.
                If Not _GradeCodeHasValue Then
                    _GradeCodeHasValue = True
                    ' The filter is looked up by the lexicon text for "Grade", not by the raw key.
                    ' The lookup therefore depends on the caption that the option carries in
                    ' FilterCriteiraObj.
                    _GradeCode = GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("Grade"))
                End If
                Return _GradeCode
            End Get
        End Property

        Public ReadOnly Property MaritalStateCode As String
            Get
                If Not _MaritalStateCodeHasValue Then
                    _MaritalStateCodeHasValue = True
                    ' This uses the same cache-once pattern as GradeCode, keyed by the lexicon
                    ' text for "MaritalState".
                    _MaritalStateCode = GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("MaritalState"))
                End If
                Return _MaritalStateCode
            End Get
        End Property

        Public ReadOnly Property GenderCode As String
            Get
                If Not _GenderCodeHasValue Then
                    _GenderCodeHasValue = True
                    ' Once read, the gender code stays fixed for this instance, even if the filter
                    ' selection changes later.
                    _GenderCode = GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("Gender"))
                End If
                Return _GenderCode
            End Get
        End Property

        Public ReadOnly Property BloodTypeCode As String
            Get
                If Not _BloodTypeCodeHasValue Then
                    _BloodTypeCodeHasValue = True
                    ' The blood type option lists codes as both key and caption, so the value
                    ' returned here is the code that was shown to the user.
                    _BloodTypeCode = GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("BloodType"))
                End If
                Return _BloodTypeCode
            End Get
        End Property

        Public ReadOnly Property NationalityCode As String
            Get
                If Not _NationalityCodeHasValue Then
                    _NationalityCodeHasValue = True
                    ' The options for this filter are keyed by CountryCode, so this property holds
                    ' a country code rather than a separate nationality key.
                    _NationalityCode = GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("Nationality"))
                End If
                Return _NationalityCode
            End Get
        End Property

        Public ReadOnly Property ReligionCode As String
            Get
                If Not _ReligionCodeHasValue Then
                    _ReligionCodeHasValue = True
                    ' This is the last of the six cached single-value lookups and follows the same
                    ' flag-then-assign order.
                    _ReligionCode = GetStringSingleValue(FilterCriteiraObj, Lexicon.GetLexiconText("Religion"))
                End If
                Return _ReligionCode
            End Get
        End Property

        Sub New(ConnectionString As String)
            MyBase.New(ConnectionString)
        End Sub

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of IEnumerable)
            ' The check runs before any data is built, so a missing cluster, property or session
            ' never yields a partial data source.
            If (Not ValidFilters) Then Throw New Raldano.Bayan.Entities.Extensions.ReportException

            Dim DSList As New List(Of IEnumerable)
            ' The report exposes exactly one data source. Its position in the list is index 0.
            DSList.Add(GetFreeSelectionDS())
            Return DSList
        End Function

        ReadOnly Property CurrentInaMonth As Boolean
            Get
                ' Only the first read calls GetShowOnlyForThisMonth. Later reads return the cached
                ' value, even if the criteria object has changed since.
                If (Not _CurrentInaMonth.HasValue) Then
                    _CurrentInaMonth = GetShowOnlyForThisMonth(FilterCriteiraObj)
                End If
                Return _CurrentInaMonth
            End Get
        End Property

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                ' For example, when the in-this-month choice reads True, the report runs in
                ' Payroll mode; False gives HR mode.
                If Me.CurrentInaMonth Then
                    Return FilterModeEnum.Payroll
                Else
                    Return FilterModeEnum.HR
                End If
            End Get
        End Property

        Public Overrides Sub RegisterDateOptions()
            ' Each of the three "last X" date choices is enabled and accepts dates outside the
            ' period. Nothing is passed as their second argument.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.LastXDays, Nothing, New ReportAttributes With {
                .AcceptDateOutsidePeriod = True,
                .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.LastXMonths, Nothing, New ReportAttributes With {
                .AcceptDateOutsidePeriod = True,
                .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.LastXYears, Nothing, New ReportAttributes With {
                .AcceptDateOutsidePeriod = True,
                .Enable = True}))
            ' In-this-month is registered with False as its second argument, and its checkbox is
            ' set not to control whether the date fields are enabled.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.InThisMonth, False, New ReportAttributes With {
                .ShowInThisMonthCHBControlsDatesEnability = False}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The six grouping choices are combined with Or into one flag value, so
            ' RegisterGroupOptions receives them all in a single call.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Occupation Or GroupByOptions.Employee Or GroupByOptions.Grade)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' The helper receives the DynamicFields flag together with employee types and admin
            ' units. The DynamicFields selection is then added directly, with cells from
            ' FillDynamicFields and Integer as its value type.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.DynamicFields)
            'register dynamic fields
            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, BaseRunTimeDataCell)(MultiSelectionArrays.DynamicFields, Nothing, FillDynamicFields(), Nothing, Nothing, GetType(Integer)))
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' The six single values the report reads (GradeCode ... ReligionCode), each a list of its table's codes.
            AddSingleValueOption("Grade", DataContext.Set(Of Entities.Grade)().Where(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = PropertyCode).Select(Function(X) New With {.Key = X.GradeCode, .Value = X.GradeName}).ToList())
            ' Only the Grade list is narrowed by PropertyCode. This list and the four that follow
            ' are filtered by ClusterCode alone.
            AddSingleValueOption("MaritalState", DataContext.Set(Of Entities.MaritalState)().Where(Function(X) X.ClusterCode = ClusterCode).Select(Function(X) New With {.Key = X.MaritalStateCode, .Value = X.MaritalStateNameM}).ToList())
            AddSingleValueOption("Gender", DataContext.Set(Of Entities.Gender)().Where(Function(X) X.ClusterCode = ClusterCode).Select(Function(X) New With {.Key = X.GenderCode, .Value = X.GenderName}).ToList())
            ' Key and Value are both BloodTypeCode, so the choice list displays codes rather than
            ' names.
            AddSingleValueOption("BloodType", DataContext.Set(Of Entities.BloodType)().Where(Function(X) X.ClusterCode = ClusterCode).Select(Function(X) New With {.Key = X.BloodTypeCode, .Value = X.BloodTypeCode}).ToList())
            ' Country rows supply the nationality list: CountryCode is the key and NationalityName
            ' is the caption.
            AddSingleValueOption("Nationality", DataContext.Set(Of Entities.Country)().Where(Function(X) X.ClusterCode = ClusterCode).Select(Function(X) New With {.Key = X.CountryCode, .Value = X.NationalityName}).ToList())
            AddSingleValueOption("Religion", DataContext.Set(Of Entities.Religion)().Where(Function(X) X.ClusterCode = ClusterCode).Select(Function(X) New With {.Key = X.ReligionCode, .Value = X.ReligionName}).ToList())
        End Sub

        Public Overrides Sub RegisterOptions()
            ' These three general options are added in this order: page break, group headers on
            ' all pages, then Hijri dates.
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PrintGroupHeadersOnAllPages)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Employee number is registered before employee name, which sets their order in the
            ' sorting choices.
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return Lexicon.GetLexiconText("EmployeeInformation")
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' Only Nothing is rejected here. Empty or otherwise unusable values pass this
                ' check.
                Return Not (Me.ClusterCode Is Nothing OrElse Me.PropertyCode Is Nothing OrElse Me.SessionID Is Nothing)
            End Get
        End Property
        ''' <summary>
        ''' Each call builds new cell instances. Four name cells start selected (the three
        ''' unit-level names and the occupation name), while their matching code cells start
        ''' unselected.
        ''' </summary>
        Protected Overrides Function FillDynamicFields() As System.Collections.Generic.List(Of BaseRunTimeDataCell)
            Dim DynamicFieldsObj As New List(Of BaseRunTimeDataCell) From {
                New EmployeeStartDateRunTimeDataCell,
                New EmployeeCurrentBasicSalryRunTimeDataCell,
                New EmployeeTypeRunTimeDataCell,
                New EmployeeStatusRunTimeDataCell,
                New EmployeeUnitLevel1CodeRunTimeDataCell,
                New EmployeeUnitLevel1NameRunTimeDataCell With {.Selected = True},
                New EmployeeUnitLevel2CodeRunTimeDataCell,
                New EmployeeUnitLevel2NameRunTimeDataCell With {.Selected = True},
                New EmployeeUnitLevel3CodeRunTimeDataCell,
                New EmployeeUnitLevel3NameRunTimeDataCell With {.Selected = True},
                New EmployeeOccupationCodeRunTimeDataCell,
                New EmployeeOccupationNameRunTimeDataCell With {.Selected = True},
                New EmployeeGenderRunTimeDataCell,
                New EmployeeMaritalStateRunTimeDataCell,
                New EmployeeNationalityRunTimeDataCell,
                New EmployeeReligionRunTimeDataCell,
                New EmployeeGradeRunTimeDataCell,
                New EmployeeBirthDateRunTimeDataCell,
                New EmployeeBirthPlaceRunTimeDataCell,
                New EmployeeCityRunTimeDataCell,
                New EmployeeAddressRunTimeDataCell,
                New EmployeePOBoxRunTimeDataCell,
                New EmployeePostalCodeRunTimeDataCell,
                New EmployeeEmailRunTimeDataCell,
                New EmployeeHomePhoneRunTimeDataCell,
                New EmployeeMobileNumberRunTimeDataCell,
                New EmployeeNationalNumberRunTimeDataCell,
                New EmployeeCorporateStartDateRunTimeDataCell,
                New EmployeeMIClassRunTimeDataCell,
                New EmployeeWorkPermitRunTimeDataCell,
                New EmployeeBloodTypeRunTimeDataCell,
                New EmployeeTicketClassRunTimeDataCell,
                New EmployeeTicketSectorRunTimeDataCell,
                New EmployeeSponsorRunTimeDataCell,
                New EmployeeLifeInsuranceCoverageRunTimeDataCell,
                New EmployeePoliceNumberRunTimeDataCell,
                New EmployeeSCPointRunTimeDataCell,
                New EmployeeHRRemarksRunTimeDataCell,
                New EmployeeBusinessEmailRunTimeDataCell,
                New EmployeeGOSINumberRunTimeDataCell,
                New EmployeeIncomeTaxNumberRunTimeDataCell,
                New EmployeeInterfaceCodeRunTimeDataCell,
                New EmployeeLockerNumberRunTimeDataCell,
                New EmployeeLockerCombinationRunTimeDataCell,
                New EmployeeAttendanceRecordRunTimeDataCell,
                New EmployeeMIMemberRunTimeDataCell,
                New EmployeeLifeInsuranceRunTimeDataCell
            }

            ' The list is returned without being cached, so RegisterMultiSelectionOptions receives
            ' its own fresh set of cells.
            Return DynamicFieldsObj
        End Function


        Protected Overrides Sub FillGroupBands()
            ' Bands are appended to GroupBandList in this order: property, then the three unit
            ' levels, occupation and grade. A second call would append them again.
            GroupBandList.Add(New PropertyGroupBand)
            GroupBandList.Add(New Level1GroupBand)
            GroupBandList.Add(New Level2GroupBand)
            GroupBandList.Add(New Level3GroupBand)
            GroupBandList.Add(New OccupationGroupBand)
            GroupBandList.Add(New GradeGroupBand)
        End Sub

    End Class

End Namespace
