' Builds the data lists behind the payslip report and registers the filter, date and print options
' the report offers. GetPaySlipDataSource is the main source: it joins payroll rows to bank
' transfers and bank branches, then builds each payslip from the allowance, deduction,
' vacation-balance and in-kind lists that the sibling methods produce. Each sibling method filters
' its rows through FilterView.FilterCriteriaWhere and maps them to a payslip view type. The
' Register overrides fill FilterCriteiraObj, and the date choices depend on Source and
' EmployeeNumber.
Imports Raldano.Bayan.ApplicationBlock
Imports Raldano.Bayan.Business.Reports.PR.Payslip
Imports Raldano.Bayan.Business
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.Payslip
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Enums
Imports Raldano.Bayan.Business.HR
Imports System.Data.Entity

Namespace Bayan.Business.Reports

    Partial Public Class PayslipReport
        Inherits MonthlyPayrollBase

#Region " DataSources "

        Private Function GetPaySlipDataSource() As List(Of Payslip)
            ' The pay months are added by pay month before the query below reads the monthly
            ' payroll lists.
            AddPayMonthsToList(PeriodEnum.ByPayMonth)
            Dim bankbranchlist = Me.HR.GetBankBranchs(ClusterCode, PropertyCode).ToList

            ' The first Group Join is followed by a From with no DefaultIfEmpty, so it acts as an
            ' inner join: a payroll row with no bank transfer yields no payslip, and a row with
            ' two transfers yields two. The branch join does use DefaultIfEmpty, so a transfer
            ' whose branch code is not found still yields a payslip, with bankbranch Nothing. A
            ' row passes if either filter pairing accepts it. The four data source calls sit
            ' inside Select, so each one rebuilds its whole list once per joined row.
            Dim data =
                (From mpr In Me.MonthlyPayRollList
                 Group Join mprbt In Me.MonthlyPayRollBankTransfareList
                     On mpr.EmployeeNumber Equals mprbt.EmployeeNumber Into MonthlyPayrollBankTransferGroup = Group
                 From MonthlyPaybankTransfer In MonthlyPayrollBankTransferGroup
                 Group Join br In bankbranchlist _
                     On MonthlyPaybankTransfer.BankBranchCode Equals br.BankBranchCode Into _
                     BankBranchGroup = Group
                 From bankbranch In BankBranchGroup.DefaultIfEmpty
                 Where ((Me.FilterView.FilterCriteriaWhere(MonthlyPaybankTransfer))(mpr) Or
                        (Me.FilterView.FilterCriteriaWhere(mpr))(MonthlyPaybankTransfer))
                 Select mpr.ToPaySlipView(
                                         Me.MonthlyPayRollAllowancesList,
                                         Me.EmployeeVacationsList,
                                         Me.MonthlyPayRollVacationsList,
                                         Me.GetAllownacesDataSource(),
                                         Me.GetDeductionsDataSource(),
                                         Me.GetVacationBalancesDataSource(),
                                         Me.GetInKindAllowancesDataSource(),
                                         MonthlyPaybankTransfer,
                                         bankbranch
                                          )
                 ).ToList
            Return data
        End Function

        Private Function GetPaidVacationsDataSource() As List(Of PaidVacation)

            ' Only vacations whose status byte equals VacationStatusEnum.Stopped are considered.
            Dim employeesVacationsViewsList = EmployeeVacationsList.Where(Function(evv) evv.Vacation.Status = CByte(VacationStatusEnum.Stopped)).ToList
            Dim data = employeesVacationsViewsList.Where(Function(p)
                                                             ' The filter built from the vacation is applied to
                                                             ' the payslip of the same entry.
                                                             Return (Me.FilterView.FilterCriteriaWhere(p.Vacation))(p.Payslip)
                                                         End Function
                                                        ).Select(Function(evv) evv.Vacation.ToPaySlipView).ToList
            Return data
        End Function

        Private Function GetAllownacesDataSource() As List(Of Views.BuiltIn.Payroll.Payslip.Allowance)

            ' In-kind allowances are not excluded here, so an in-kind allowance that passes the
            ' filter appears both in this list and in GetInKindAllowancesDataSource.
            Dim data = Me.MonthlyPayRollAllowancesList.
                Where(Function(p)
                          Return (Me.FilterView.FilterCriteriaWhere(p.AllowanceType))(p)
                      End Function).Select(Function(p) p.ToPaySlipView).ToList()
            Return data
        End Function

        Private Function GetDeductionsDataSource() As List(Of Views.BuiltIn.Payroll.Payslip.Deduction)

            Dim deductionlist As List(Of Views.BuiltIn.Payroll.Payslip.Deduction)
            ' The deduction setup is matched by code below.
            Dim deductions = ST.GetDeductions(ClusterCode, PropertyCode)
            ' The monthly deductions are materialised with ToList before the join, so the join
            ' runs in memory. It is an inner join: a payroll deduction whose code has no setup
            ' entry is dropped, and a code listed twice in the setup yields two rows.
            deductionlist = (From mpr In FunctionsModule.GetMonthlyPayrollDeductions(DataContext, ClusterCode, PropertyCode,
                                                                       ConsideredPayrollMonths, FilterView).ToList
                             Join dd In deductions
                               On mpr.DeductionCode Equals dd.DeductionCode
                             Let dataView = New Views.BuiltIn.Payroll.Payslip.Deduction() With {
                               .DeductionName = dd.Deductionname,
                               .Count = mpr.Count,
                               .DeductionValue = mpr.DeductionValue}
                             Select dataView).ToList()
            Return deductionlist
        End Function

        Private Function GetVacationBalancesDataSource() As List(Of VacationBalance)

            Dim vacationtypes = ST.GetVacationTypes(ClusterCode, PropertyCode).ToList

            ' An inner join on VacationTypeCode, so a payroll vacation whose type is not in
            ' vacationtypes gives no balance row.
            Dim data = (From mprv In MonthlyPayRollVacationsList
                        Join vt In vacationtypes
                            On mprv.Vacation.VacationTypeCode Equals vt.VacationTypeCode
                        Where (Me.FilterView.FilterCriteriaWhere(vt))(mprv.Vacation)
                        Select vt.ToVacationBalance(mprv.Vacation,
                                                    Me.EmployeeVacationsList,
                                                    Me.MonthlyPayRollVacationsList)).ToList
            Return data
        End Function

        Private Function GetInKindAllowancesDataSource() As List(Of InkindAllowance)
            Dim data = Me.MonthlyPayRollAllowancesList.
                Where(Function(p)
                          ' AndAlso short-circuits, so the filter is only evaluated for allowances
                          ' whose type is in-kind.
                          Return p.AllowanceType.IsInkind AndAlso
                                 ((Me.FilterView.FilterCriteriaWhere(p.AllowanceType))(p))
                      End Function).Select(Function(p) p.ToInkindPaySlipView()).ToList()
            Return data
        End Function

        Private Function GetEmployeeDataSource() As List(Of Payroll.Employee)

            ' Employees, the payrolls of ConsideredPayrollMonths, occupations and grades are
            ' loaded separately and then combined, with FilterView, by
            ' GetMonthlyPayrollBasicDetails.
            Dim emps = HR.GetEmployees(ClusterCode, PropertyCode, True)

            Dim mprs = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths)

            Dim ocs = ST.GetOccupations(ClusterCode, PropertyCode)

            Dim gs = ST.GetGrades(ClusterCode, PropertyCode)

            Dim data As List(Of Payroll.Employee) = FunctionsModule.GetMonthlyPayrollBasicDetails(mprs, emps, ocs, gs, FilterView).
                ToList
            ' The admin unit view is applied to the finished list before it is returned.
            Call ApplyThreeLevelAdminUnitView(Me.ST, ClusterCode, PropertyCode, data)

            Return data
        End Function


#End Region

#Region " Report Options "

        ''' <summary>
        ''' The report filters as a payroll report.
        ''' </summary>
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function

        Public Overrides Sub RegisterDateOptions()
            ' Only Normal and Posted add date selections; any other Source leaves the date list
            ' untouched.
            Select Case Me.Source
                Case SourceEnum.Normal
                    ' With no employee chosen, both ends of the range default to the last entry of
                    ' PayrollMonthList, as a plain selection with no list of choices.
                    If String.IsNullOrEmpty(Me.EmployeeNumber) Then

                        Me.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonthFrom, Me.PayrollMonthList.Last))
                        Me.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonthTo, Me.PayrollMonthList.Last))
                    Else

                        ' The pay months come from the employee's own payrolls, ordered by
                        ' PayStart, so Last is the one that starts latest. If the employee has no
                        ' payrolls, Last throws InvalidOperationException.
                        Dim paymonths = Me.ST.GetEmployee(ClusterCode, PropertyCode, Me.EmployeeNumber).MonthlyPayrolls _
                                     .ToList.Select(Function(mpr) mpr.PayrollMonth).OrderBy(Function(s) s.PayStart) _
                                     .Select(Function(pm) pm.PayMonth).ToList()
                        ' Both From and To default to that month and offer the employee's months
                        ' as choices.
                        Me.FilterCriteiraObj.DateSelectionList.Add(New DataSourceSelection(Of DateSelectionEnum, String)(DateSelectionEnum.PayMonthFrom, paymonths.Last, paymonths))
                        Me.FilterCriteiraObj.DateSelectionList.Add(New DataSourceSelection(Of DateSelectionEnum, String)(DateSelectionEnum.PayMonthTo, paymonths.Last, paymonths))

                    End If


                Case SourceEnum.Posted
                    ' The posted months serve as both the default, through Last, and the choices
                    ' for each end of the range.
                    Dim paymonths = GetPostedPayRollMonthDS(DataContext, ClusterCode, PropertyCode)
                    Me.FilterCriteiraObj.DateSelectionList.Add(New DataSourceSelection(Of DateSelectionEnum, String)(DateSelectionEnum.PayMonthFrom, paymonths.Last, paymonths))
                    Me.FilterCriteiraObj.DateSelectionList.Add(New DataSourceSelection(Of DateSelectionEnum, String)(DateSelectionEnum.PayMonthTo, paymonths.Last, paymonths))
            End Select
        End Sub

        ''' <summary>
        ''' No grouping options are registered for this report.
        ''' </summary>
        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' The flags are combined with Or, so one call registers the employee, employee type,
            ' admin unit and occupation selections.
            Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
        End Sub

        Public Overrides Sub RegisterOptions()
            ' Adds the Hijri dates option.
            AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HijriDates)


        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' Adds the employee status choice to the other options.
            Call Me.AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            ' Adds the print-in-colors choice.
            AddToFilterCriteiraObj(Me.FilterCriteiraObj, PrintOptions.PrintInColors)
        End Sub

        ''' <summary>
        ''' No sort-group or sorting options are registered.
        ''' </summary>
        Public Overrides Sub RegisterSortGroupOptions()

        End Sub

        Public Overrides Sub RegisterSortingOptions()

        End Sub


#End Region

    End Class
End Namespace
