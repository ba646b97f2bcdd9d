Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.Reports
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Xunit

''' <summary>
''' Bayan report options read back in the name and form in which the filter page gives them: the reports'
''' own options registered (InitializeFilterSelection), the page's choices set on them (SetDefaultOptionsValue
''' gives a list option the key of its entry), then the report generated and rendered.
''' </summary>
Public Class OptionTests

    ' A list option of an enum (the menu rights' view) holds the key the page's defaults give it: view 1,
    ' the hierarchical view, lists each menu with its rights.
    <Fact>
    Public Sub An_enum_option_is_read_by_the_key_the_page_gives_it()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr)
        Add(ConnStr, New Role With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .RoleID = 1, .RoleName = "Clerk", .Active = True, .RoleMenuRights = "830197"})
        Dim Report = Prepare(New MenuRightsByRoleReport(ConnStr, SourceEnum.None))

        Dim Rows = RenderedRows(Of UserMenuRightsView)(Report, "UserMenuRightsView")

        Assert.Equal({"Setup", "HumanResources", "Payroll", "Training"}, Rows.Select(Function(R) R.MenuName).ToArray())
    End Sub

    ' A list the page offers (the loan types, key = type ID) holds the key of the chosen entry: the loan
    ' status lists the loans of that type only.
    <Fact>
    Public Sub A_list_option_is_read_by_the_key_the_page_gives_it()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New LoanType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .LoanTypeID = 1, .LoanTypeName = "Personal"},
            New LoanType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .LoanTypeID = 2, .LoanTypeName = "Car"},
            New Loan With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .LoanID = 1, .EmployeeNumber = "000001", .LoanTypeID = 1, .LoanAmount = 500D, .Active = True},
            New Loan With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .LoanID = 2, .EmployeeNumber = "000001", .LoanTypeID = 2, .LoanAmount = 900D, .Active = True})
        Dim Report = Prepare(New LoanStatusReport(ConnStr, SourceEnum.None))
        Dim Types As New List(Of FilterSource(Of Integer, String)) From {New FilterSource(Of Integer, String) With {.Key = 1, .Value = "Personal"},
                                                                         New FilterSource(Of Integer, String) With {.Key = 2, .Value = "Car"}}
        Helper.AddOtherOptionsToFilterCriteiraObj(Report.FilterCriteiraObj, Types, OtherOptionsEnum.ComboBox, New Lexicon().GetLexiconText("LoanType"))
        Helper.SetDefaultOptionsValue(Report.FilterCriteiraObj, New Lexicon())

        Dim Rows = RenderedRows(Of LoanStatusView)(Report, "LoanStatusView")

        Assert.Equal({"1|Personal"}, Rows.Select(Function(R) R.LoanID & "|" & R.LoanTypeName).ToArray())
    End Sub

    ' The free selection offers its "in this month" check box as InThisMonth: ticked, it lists the
    ' employees of the pay month's payroll only.
    <Fact>
    Public Sub Free_selection_in_this_month_lists_the_pay_months_employees()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Add(ConnStr, PayrollRow("000002", "03/2024", "USD", 1000D))
        Dim Report = Prepare(New HREmployeeFreeSelectionReport(ConnStr))
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")
        Report.FilterCriteiraObj.DateSelectionList.Single(Function(D) D.Key = DateSelectionEnum.InThisMonth).Value = True

        Dim Lines = Rendered(Report).RenderedLines.Where(Function(L) L.BandName = "MainDataBand")

        Assert.Equal({"000002"}, Lines.Select(Function(L) L.Texts(0).Value).ToArray())
    End Sub

    ' The vacation entitlements offer the vacation types as VacationTypeCodes: with the user's choice
    ' considered, only the chosen type's entitlements are listed.
    <Fact>
    Public Sub Vacation_entitlements_keep_the_vacation_types_chosen()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave", .Accrued = True},
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "SL", .VacationTypeName = "Sick leave", .Accrued = True},
            New EmployeeVacationEntitlement With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .EntitlementDays = 14D},
            New EmployeeVacationEntitlement With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "SL", .EntitlementDays = 10D},
            New VacationTypesArray With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .SessionID = Session, .VacationTypeCode = "AL"})
        Dim Report = Prepare(New EmployeeVacationEntitlementsReport(ConnStr, SourceEnum.None))
        Report.FilterCriteiraObj.MultiSelectionList.Single(Function(M) M.Key = MultiSelectionArrays.VacationTypeCodes).Value = True

        Dim Rows = RenderedRows(Of EmployeeVacationEntitlementView)(Report, "EmployeeVacationEntitlementView")

        Assert.Equal({"AL|14"}, Rows.Select(Function(R) R.VacationTypeCode & "|" & R.EntitlementDays.Value.ToString("0")).ToArray())
    End Sub

    ' Cloning an empty list gives an empty clone list.
    <Fact>
    Public Sub ListClone_of_an_empty_list_gives_an_empty_list()
        Assert.Empty(Helper.ListClone(New List(Of String)(), New Dictionary(Of String, Object)()))
    End Sub

End Class
