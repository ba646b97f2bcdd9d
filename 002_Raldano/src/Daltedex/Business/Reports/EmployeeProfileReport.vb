' Defines the employee profile report on top of DaltedexReportBase, fixing its filter mode,
' template, titles, options and the data handed to the renderer. getDatasource checks the filters,
' refreshes the shared FilterView field and then collects the profile data set, adding seven
' related sets only when profiles were found. GetCustomDatasource builds twelve data source
' objects that all share that FilterView, and GetCustomRelationList links ten child names to the
' profile view by employee key columns. The Register members fill the filter criteria object with
' this report's options, and RegisterVariables passes titles, master page values and flags to the
' report.
Imports Raldano.Core
Imports Raldano.Daltedex.Base.DaltedexEnums
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource
Imports Raldano.Daltedex.Entities.Extensions.Constants

Namespace Daltedex.Business.Reports
    Partial Public Class EmployeeProfileReport
        Inherits DaltedexReportBase

        ''' <summary>
        ''' Query from GetFilterView(True), shared by the data set members; it is reassigned on
        ''' every getDatasource call and every read of GetCustomDatasource, so it holds the filter
        ''' as of the latest of those calls.
        ''' </summary>
        Private FilterView As IQueryable(Of FilterView)

        ''' <summary>
        ''' Both arguments go straight to the base constructor; nothing else is initialised here.
        ''' </summary>
        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

#Region " Base Report Settings"

        ''' <summary>
        ''' HR mode selects the filter behaviour the base class applies to this report.
        ''' </summary>
        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property
        Public Overrides ReadOnly Property ReportID() As Raldano.Daltedex.Entities.Extensions.Constants.ReportType
            Get
                Return Raldano.Daltedex.Entities.Extensions.Constants.ReportType.EmployeeProfile
            End Get
        End Property

        ''' <summary>
        ''' A new one-element list is built on each read, so callers may change it without affecting
        ''' later reads.
        ''' </summary>
        Public Overrides ReadOnly Property MainViews() As System.Collections.Generic.List(Of String)
            Get
                Dim value As New List(Of String)
                value.Add(GetType(ReportViews.EmployeeProfileView).Name)
                Return value
            End Get
        End Property

        ''' <summary>
        ''' Returns the data sets in a fixed order with the profile set always at index 0; callers
        ''' that bind by position depend on that order.
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Throws when ValidFilters fails, so no filter view or data is built without cluster,
            ' property and session.
            If Not Me.ValidFilters Then Throw New Raldano.Daltedex.Entities.Extensions.ReportException

            ' FilterView is refreshed before any data set is fetched below.
            Me.FilterView = Me.GetFilterView(True)

            Dim Render As New List(Of System.Collections.IEnumerable)
            Render.Add(Me.GetEmployeeProfilesDS)

            ' Only when at least one profile row exists are the seven child sets appended; with
            ' zero profiles the list holds just the profile set, so its length is either 1 or 8.
            If Me.GetEmployeeProfilesDS.Count > 0 Then
                Render.Add(Me.GetEmployeeEducationsDS)
                Render.Add(Me.GetEmployeeDependantsDS)
                Render.Add(Me.GetEmployeePreviousJobsDS)
                Render.Add(Me.GetEmployeeWarningsDS)
                Render.Add(Me.GetEmployeeCareerMovementsDS)
                Render.Add(Me.GetEmployeeOfficalDocumentsDS)
                Render.Add(Me.GetEmployeeRecognitionsDS)
            End If

            Return Render

        End Function

        ''' <summary>
        ''' Fails if any one of the three values is null or empty; Or evaluates all three checks,
        ''' and the result is the same as with short-circuiting since each check only reads a
        ''' property.
        ''' </summary>
        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                If String.IsNullOrEmpty(Me.ClusterCode) Or _
                    String.IsNullOrEmpty(Me.PropertyCode) Or _
                    String.IsNullOrEmpty(Me.SessionID) Then Return False
                Return True
            End Get
        End Property

        ''' <summary>
        ''' False means the shared master page layout is not loaded; RegisterVariables still
        ''' supplies the master page values.
        ''' </summary>
        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Gets the stored report template for the EmployeeProfile entry as raw bytes.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.EmployeeProfile)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' No processing method is supplied; Nothing tells the base class there is none for this
        ''' report.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function


        ''' <summary>
        ''' This report registers no date, grouping, sort-group or sorting options, so these
        ''' overrides are left empty.
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' The two flags are combined with Or, so both employee and employee type
            ' multi-selections are offered.
            Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes)
        End Sub

        ''' <summary>
        ''' The HideSalaries choice made here is read back in RegisterVariables to set the
        ''' HideSalary variable.
        ''' </summary>
        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HideSalaries)
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.PrintBlankProfile)
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()

            ' The only print option is PrintInColors, keyed by its integer enum value and labelled
            ' with lexicon text looked up by the enum's name.
            Dim OptionData As New List(Of KeyValuePair(Of Integer, String))
            OptionData.Add(New KeyValuePair(Of Integer, String)(CInt(PrintOptions.PrintInColors), Me.Lexicon.GetLexiconText(PrintOptions.PrintInColors.ToString)))

            Me.FilterCriteiraObj.PrintOptionsSelection.DataSource = OptionData
            ' TextField and ValueField name the Value and Key properties of KeyValuePair, so they
            ' must stay in step with the list's element type.
            Me.FilterCriteiraObj.PrintOptionsSelection.TextField = "Value"
            Me.FilterCriteiraObj.PrintOptionsSelection.ValueField = "Key"
            Me.FilterCriteiraObj.PrintOptionsSelection.ValueType = GetType(Integer)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
        End Sub

        Public Overrides Sub RegisterSortingOptions()

        End Sub

        ''' <summary>
        ''' Built from the EmployeeProfile entry with no detail part appended.
        ''' </summary>
        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                Return Me.GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.EmployeeProfile, Raldano.Daltedex.Business.Reports.MainTitleDetailPartEnum.None)
            End Get
        End Property

        ''' <summary>
        ''' Always Nothing, so RegisterVariables always moves subtitle 2 up into the first subtitle
        ''' slot.
        ''' </summary>
        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides Sub RegisterVariables()

            ' Properties are read into locals once so the shift below can swap them without
            ' touching the properties.
            Dim ReportMainTitle As String = Me.ReportMainTitle
            Dim ReportSubTitle1 As String = Me.ReportSubTitle1
            Dim ReportSubTitle2 As String = Me.ReportSubTitle2
            ' An empty main title is a hard error; no variables after the title are added when
            ' this throws.
            If String.IsNullOrEmpty(ReportMainTitle) Then Throw New Exception("MissingReportTitle")
            Me.ReportVariables.Add("MasterReportTitleVariable", ReportMainTitle)
            ' Example: subtitle 1 is Nothing and subtitle 2 is "Q1", so variable 1 gets "Q1" and
            ' variable 2 gets Nothing, leaving no gap above the second line.
            If (String.IsNullOrEmpty(ReportSubTitle1)) Then
                ReportSubTitle1 = ReportSubTitle2 : ReportSubTitle2 = Nothing
            End If
            Me.ReportVariables.Add("MasterReportSubTitleVariable1", ReportSubTitle1)
            Me.ReportVariables.Add("MasterReportSubTitleVariable2", ReportSubTitle2)

            ' Logo, company name and user name come from the data context using the cluster,
            ' property, user and alternate-name setting of the common variables.
            Dim value = Helper.GetMasterPageVariables(Me.DataContext, _
                                                   Me.FilterCriteiraObj.CommonVeriables.ClusterCode, _
                                                   Me.FilterCriteiraObj.CommonVeriables.PropertyCode, _
                                                   Me.FilterCriteiraObj.CommonVeriables.UserID, _
                                                   Me.FilterCriteiraObj.CommonVeriables.DisplayAlternateNames)
            Me.ReportVariables.Add("ReportLogoVariable", value.ReportLogoVariable)
            Me.ReportVariables.Add("CompanyNameVariable", value.CompanyNameVariable)
            Me.ReportVariables.Add("UserNameVariable", value.UserNameVariable)

            Me.ReportVariables.Add("MultiCurrency", UseMultiCurrency)
            ' True when HideSalaries, registered in RegisterOptions, was selected by the user.
            Me.ReportVariables.Add("HideSalary", Helper.IsOptionSelected(Me.FilterCriteiraObj, OptionsEnum.HideSalaries))
            Me.ReportVariables.Add("DisplayAlternateNames", DisplayAlternateNames)


            ' With no social security setup for this cluster and property the flag is False rather
            ' than an error.
            Dim ss = Me.ST.GetSocialSecuritySetup(ClusterCode, PropertyCode)
            Me.ReportVariables.Add("UseSSFlag", If(ss IsNot Nothing, ss.UseSocialSecurity, False))
        End Sub

        Public Overrides ReadOnly Property ApplyLexicon() As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property AllowCustomization() As Boolean
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Gives the same single name as MainViews; an instance is created only to read its type
        ''' name.
        ''' </summary>
        Public Overrides ReadOnly Property DataSetNames() As System.Collections.Generic.List(Of String)
            Get
                Dim value As New List(Of String)
                Dim dataset = New ReportViews.EmployeeProfileView
                value.Add(dataset.GetType.Name)
                Return value
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Twelve sources are built on each read, all on the same data context, common variables,
        ''' lexicon and FilterView, so every table is limited to the same filter.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomDatasource() As System.Collections.Generic.List(Of CustomReport.DataSource.Base.Base)
            Get
                Dim value As New List(Of CustomReport.DataSource.Base.Base)

                ' The filter view is rebuilt here as well, so this path does not depend on
                ' getDatasource having run first.
                Me.FilterView = Me.GetFilterView(True)

                Dim EmployeeProfile As New CustomReport.DataSource.EmployeeProfile(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)

                EmployeeProfile.FilterView = Me.FilterView

                Dim EmployeeEducations As New CustomReport.DataSource.EmployeeEducation(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
                EmployeeEducations.FilterView = Me.FilterView

                Dim EmployeeDependant As New CustomReport.DataSource.EmployeeDependant(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
                EmployeeDependant.FilterView = Me.FilterView

                Dim EmployeePreviousJob As New CustomReport.DataSource.EmployeePreviousJob(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
                EmployeePreviousJob.FilterView = Me.FilterView

                Dim EmployeeWarnings As New CustomReport.DataSource.EmployeeWarning(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
                EmployeeWarnings.FilterView = Me.FilterView

                Dim EmployeeCareerMovement As New CustomReport.DataSource.EmployeeCareerMovement(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
                EmployeeCareerMovement.FilterView = Me.FilterView

                Dim EmployeeOfficalDocument As New CustomReport.DataSource.EmployeeOfficalDocument(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
                EmployeeOfficalDocument.FilterView = Me.FilterView

                Dim EmployeeRecognition As New CustomReport.DataSource.EmployeeRecognition(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
                EmployeeRecognition.FilterView = Me.FilterView

                ' The profile source is added first, ahead of the child sources that relate to it.
                value.Add(EmployeeProfile)
                value.Add(EmployeeEducations)
                value.Add(EmployeeDependant)
                value.Add(EmployeePreviousJob)

                value.Add(EmployeeWarnings)
                value.Add(EmployeeCareerMovement)
                value.Add(EmployeeOfficalDocument)
                value.Add(EmployeeRecognition)

                ' These four sources exist only on the custom path; getDatasource does not return
                ' them.
                Dim EmployeeCurrentBalance As New CustomReport.DataSource.EmployeeCurrentBalance(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
                EmployeeCurrentBalance.FilterView = Me.FilterView

                Dim EmployeeVacationEntitlement As New CustomReport.DataSource.EmployeeVacationEntitlement(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
                EmployeeVacationEntitlement.FilterView = Me.FilterView

                Dim EmployeeTicketBalance As New CustomReport.DataSource.EmployeeTicketBalance(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
                EmployeeTicketBalance.FilterView = Me.FilterView

                Dim EmployeeProfileAllowance As New CustomReport.DataSource.EmployeeProfileAllowance(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
                EmployeeProfileAllowance.FilterView = Me.FilterView

                value.Add(EmployeeCurrentBalance)
                value.Add(EmployeeVacationEntitlement)
                value.Add(EmployeeTicketBalance)
                value.Add(EmployeeProfileAllowance)

                Return value
            End Get
        End Property

        ''' <summary>
        ''' Each relation ties a child to EmployeeProfileView using the same employee key columns on
        ''' both sides, so child rows are grouped under their employee.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomRelationList() As System.Collections.Generic.List(Of CustomReport.DataSource.Base.Relation)
            Get
                Dim value As New List(Of CustomReport.DataSource.Base.Relation)
                ' Parent and child are given as literal strings, so the compiler does not check
                ' them against the data source types above.
                value.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeProfileView", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeProfileEducationView", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                value.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeProfileView", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeDependant", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                value.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeProfileView", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "EmployeePreviousJobsView", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})

                value.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeProfileView", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeWarningsView", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                value.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeProfileView", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeCareerMovementsView", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                value.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeProfileView", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeOfficialDocument", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                value.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeProfileView", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeRecognitionsView", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})

                ' The balance, entitlement, ticket and allowance children are related here in the
                ' same way as the earlier ones.
                value.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeProfileView", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeVacationBalance", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                value.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeProfileView", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeVacationEntitlement", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                value.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeProfileView", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeTicketBalance", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                value.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeProfileView", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "EmployeeProfileAllowance", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})

                Return value
            End Get
        End Property

        ''' <summary>
        ''' Sets how many sample records the custom design view shows.
        ''' </summary>
        Public Overrides ReadOnly Property NumberOfRecordInDesignView() As Integer
            Get
                Return 2
            End Get
        End Property


    End Class
End Namespace
