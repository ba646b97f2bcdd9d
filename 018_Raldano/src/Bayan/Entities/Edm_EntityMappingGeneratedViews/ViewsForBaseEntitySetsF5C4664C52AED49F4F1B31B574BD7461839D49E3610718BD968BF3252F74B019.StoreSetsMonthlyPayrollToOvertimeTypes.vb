' Supplies Entity SQL view definitions for a run of store entity sets, from MonthlyPayroll through
' OvertimeTypes, as one part of a partial class that derives from the Entity Framework
' EntityViewContainer. Each private GetViewNN function returns a key/value pair. The key is a
' BayanModelStoreContainer entity set name, and the value is an Entity SQL query that rebuilds
' that store type from the matching BayanEntities set. Every query has the same two-level shape:
' an inner SELECT copies each column under a type-prefixed alias and adds a constant _from0
' column, then an outer SELECT VALUE passes the aliases by position to the store type constructor.
' The functions share no state, build fresh text on each call, and can be called in any order.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Builds the MonthlyPayroll view. This is the only function here that assembles its text
        ''' in a StringBuilder instead of returning one concatenated expression, but the resulting
        ''' pair has the same form as the others: the store set name as key and the full Entity SQL
        ''' text as value.
        ''' </summary>
        Private Function GetView39() As KeyValuePair(Of String, String)
            ' The number passed in only presizes the builder's buffer. If the appended text is
            ' longer, StringBuilder grows the buffer itself, so this value can change the
            ' allocations made but never the string that ToString later returns.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(4309)
            ' All of the view text goes in through this single Append. The outer SELECT VALUE
            ' calls the MonthlyPayroll store type constructor, which binds its arguments by
            ' position, not by alias. Each T1 alias must therefore sit in the slot of the store
            ' property it fills. Swapping MonthlyPayroll_PaidDays and MonthlyPayroll_DueDays, for
            ' example, would still parse if their types match, but each value would land in the
            ' other column. The constant _from0 column is selected in the inner query but is
            ' absent from the constructor list, so it never reaches the store row.
            builder.Append(vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyPayroll" & vbCrLf &
                "        [BayanModel.Store.MonthlyPayroll](T1.MonthlyPayroll_ClusterCode, T1.MonthlyPayroll_PropertyCode, T1.MonthlyPayroll_PayMonth, T1.MonthlyPayroll_EmployeeNumber, T1.MonthlyPayroll_UnitID, T1.MonthlyPayroll_EmployeeTypeCode, T1.MonthlyPayroll_OccupationCode, T1.MonthlyPayroll_GradeCode, T1.MonthlyPayroll_TotalDays, T1.MonthlyPayroll_PaidVacationDays, T1.MonthlyPayroll_PaidDays, T1.MonthlyPayroll_DueDays, T1.MonthlyPayroll_UnpaidVacationDays, T1.MonthlyPayroll_WorkingDays, T1.MonthlyPayroll_SCPoints, T1.MonthlyPayroll_ActualSCPoints, T1.MonthlyPayroll_CurrencyCode, T1.MonthlyPayroll_ExchangeRate, T1.MonthlyPayroll_BasicSalary, T1.MonthlyPayroll_ActualBasicSalary, T1.MonthlyPayroll_DueSalary, T1.MonthlyPayroll_TotalAllowances, T1.MonthlyPayroll_TotalInkindAllowances, T1.MonthlyPayroll_GrossSalary, T1.MonthlyPayroll_TotalDeductions, T1.MonthlyPayroll_NetSalary, T1.MonthlyPayroll_TaxableIncome, T1.MonthlyPayroll_IncomeTax, T1.MonthlyPayroll_Notes, T1.MonthlyPayroll_Calculated, T1.MonthlyPayroll_DueVacationDays, T1.MonthlyPayroll_Terminated, T1.MonthlyPayroll_SSSalary, T1.MonthlyPayroll_SuspendSalary, T1.MonthlyPayroll_BankBranchCode, T1.MonthlyPayroll_SSEnrollmentDate, T1.MonthlyPayroll_SSDays, T1.MonthlyPayroll_MonthPayrollDays, T1.MonthlyPayroll_PayrollUnitPropertyCode, T1.MonthlyPayroll_PayrollUnitID, T1.MonthlyPayroll_IndemnitySalary, T1.MonthlyPayroll_APVOFDays, T1.MonthlyPayroll_UPVOFDays, T1.MonthlyPayroll_Precalculated)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyPayroll_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyPayroll_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyPayroll_PayMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyPayroll_EmployeeNumber, " & vbCrLf &
                "            T.UnitID AS MonthlyPayroll_UnitID, " & vbCrLf &
                "            T.EmployeeTypeCode AS MonthlyPayroll_EmployeeTypeCode, " & vbCrLf &
                "            T.OccupationCode AS MonthlyPayroll_OccupationCode, " & vbCrLf &
                "            T.GradeCode AS MonthlyPayroll_GradeCode, " & vbCrLf &
                "            T.TotalDays AS MonthlyPayroll_TotalDays, " & vbCrLf &
                "            T.PaidVacationDays AS MonthlyPayroll_PaidVacationDays, " & vbCrLf &
                "            T.PaidDays AS MonthlyPayroll_PaidDays, " & vbCrLf &
                "            T.DueDays AS MonthlyPayroll_DueDays, " & vbCrLf &
                "            T.UnpaidVacationDays AS MonthlyPayroll_UnpaidVacationDays, " & vbCrLf &
                "            T.WorkingDays AS MonthlyPayroll_WorkingDays, " & vbCrLf &
                "            T.SCPoints AS MonthlyPayroll_SCPoints, " & vbCrLf &
                "            T.ActualSCPoints AS MonthlyPayroll_ActualSCPoints, " & vbCrLf &
                "            T.CurrencyCode AS MonthlyPayroll_CurrencyCode, " & vbCrLf &
                "            T.ExchangeRate AS MonthlyPayroll_ExchangeRate, " & vbCrLf &
                "            T.BasicSalary AS MonthlyPayroll_BasicSalary, " & vbCrLf &
                "            T.ActualBasicSalary AS MonthlyPayroll_ActualBasicSalary, " & vbCrLf &
                "            T.DueSalary AS MonthlyPayroll_DueSalary, " & vbCrLf &
                "            T.TotalAllowances AS MonthlyPayroll_TotalAllowances, " & vbCrLf &
                "            T.TotalInkindAllowances AS MonthlyPayroll_TotalInkindAllowances, " & vbCrLf &
                "            T.GrossSalary AS MonthlyPayroll_GrossSalary, " & vbCrLf &
                "            T.TotalDeductions AS MonthlyPayroll_TotalDeductions, " & vbCrLf &
                "            T.NetSalary AS MonthlyPayroll_NetSalary, " & vbCrLf &
                "            T.TaxableIncome AS MonthlyPayroll_TaxableIncome, " & vbCrLf &
                "            T.IncomeTax AS MonthlyPayroll_IncomeTax, " & vbCrLf &
                "            T.Notes AS MonthlyPayroll_Notes, " & vbCrLf &
                "            T.Calculated AS MonthlyPayroll_Calculated, " & vbCrLf &
                "            T.DueVacationDays AS MonthlyPayroll_DueVacationDays, " & vbCrLf &
                "            T.Terminated AS MonthlyPayroll_Terminated, " & vbCrLf &
                "            T.SSSalary AS MonthlyPayroll_SSSalary, " & vbCrLf &
                "            T.SuspendSalary AS MonthlyPayroll_SuspendSalary, " & vbCrLf &
                "            T.BankBranchCode AS MonthlyPayroll_BankBranchCode, " & vbCrLf &
                "            T.SSEnrollmentDate AS MonthlyPayroll_SSEnrollmentDate, " & vbCrLf &
                "            T.SSDays AS MonthlyPayroll_SSDays, " & vbCrLf &
                "            T.MonthPayrollDays AS MonthlyPayroll_MonthPayrollDays, " & vbCrLf &
                "            T.PayrollUnitPropertyCode AS MonthlyPayroll_PayrollUnitPropertyCode, " & vbCrLf &
                "            T.PayrollUnitID AS MonthlyPayroll_PayrollUnitID, " & vbCrLf &
                "            T.IndemnitySalary AS MonthlyPayroll_IndemnitySalary, " & vbCrLf &
                "            T.APVOFDays AS MonthlyPayroll_APVOFDays, " & vbCrLf &
                "            T.UPVOFDays AS MonthlyPayroll_UPVOFDays, " & vbCrLf &
                "            T.Precalculated AS MonthlyPayroll_Precalculated, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MonthlyPayrolls AS T" & vbCrLf &
                "    ) AS T1")

            ' The key and the text are paired here, after the Append has finished. The key names
            ' the store set MonthlyPayroll, while the text reads from the conceptual set
            ' BayanEntities.MonthlyPayrolls. These two names are independent strings, so a rename
            ' on either side must be copied by hand into the matching half of this pair.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyPayroll", builder.ToString())
        End Function

        ''' <summary>
        ''' Returns the view for MonthlyPayrollAccrualPayments as a single string expression, with
        ''' no builder. Like every view in this class, the inner query has no WHERE clause or join.
        ''' Each row of the source set therefore produces exactly one store row, with every column
        ''' copied unchanged.
        ''' </summary>
        Private Function GetView40() As KeyValuePair(Of String, String)

            ' Worked trace: T.VacationTypeCode is renamed
            ' MonthlyPayrollAccrualPayments_VacationTypeCode in the inner query and then fills the
            ' fifth constructor slot, after the cluster, property, month and employee columns.
            ' PaidDays, PayRate and PaymentSalary follow in that order. The view copies
            ' PaymentSalary as stored and does not compute it from PaidDays and PayRate.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyPayrollAccrualPayments", vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyPayrollAccrualPayments" & vbCrLf &
                "        [BayanModel.Store.MonthlyPayrollAccrualPayments](T1.MonthlyPayrollAccrualPayments_ClusterCode, T1.MonthlyPayrollAccrualPayments_PropertyCode, T1.MonthlyPayrollAccrualPayments_PayMonth, T1.MonthlyPayrollAccrualPayments_EmployeeNumber, T1.MonthlyPayrollAccrualPayments_VacationTypeCode, T1.MonthlyPayrollAccrualPayments_PaidDays, T1.MonthlyPayrollAccrualPayments_PayRate, T1.MonthlyPayrollAccrualPayments_PaymentSalary)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyPayrollAccrualPayments_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyPayrollAccrualPayments_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyPayrollAccrualPayments_PayMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyPayrollAccrualPayments_EmployeeNumber, " & vbCrLf &
                "            T.VacationTypeCode AS MonthlyPayrollAccrualPayments_VacationTypeCode, " & vbCrLf &
                "            T.PaidDays AS MonthlyPayrollAccrualPayments_PaidDays, " & vbCrLf &
                "            T.PayRate AS MonthlyPayrollAccrualPayments_PayRate, " & vbCrLf &
                "            T.PaymentSalary AS MonthlyPayrollAccrualPayments_PaymentSalary, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MonthlyPayrollAccrualPayments AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the view for MonthlyPayrollAdvances. It follows the same alias-then-construct
        ''' pattern, and its key and source set share one name.
        ''' </summary>
        Private Function GetView41() As KeyValuePair(Of String, String)

            ' The constructor takes DocumentNumber, AdvanceAmount and WFRequestID after the four
            ' leading cluster, property, month and employee columns. WFRequestID is last, so a new
            ' store property added to this type must be inserted at its matching position in both
            ' the alias list and the argument list.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyPayrollAdvances", vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyPayrollAdvances" & vbCrLf &
                "        [BayanModel.Store.MonthlyPayrollAdvances](T1.MonthlyPayrollAdvances_ClusterCode, T1.MonthlyPayrollAdvances_PropertyCode, T1.MonthlyPayrollAdvances_PayMonth, T1.MonthlyPayrollAdvances_EmployeeNumber, T1.MonthlyPayrollAdvances_DocumentNumber, T1.MonthlyPayrollAdvances_AdvanceAmount, T1.MonthlyPayrollAdvances_WFRequestID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyPayrollAdvances_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyPayrollAdvances_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyPayrollAdvances_PayMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyPayrollAdvances_EmployeeNumber, " & vbCrLf &
                "            T.DocumentNumber AS MonthlyPayrollAdvances_DocumentNumber, " & vbCrLf &
                "            T.AdvanceAmount AS MonthlyPayrollAdvances_AdvanceAmount, " & vbCrLf &
                "            T.WFRequestID AS MonthlyPayrollAdvances_WFRequestID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MonthlyPayrollAdvances AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the view for MonthlyPayrollAllowances. Both the stored amounts and the
        ''' calculated amounts pass straight through, with no arithmetic in the query.
        ''' </summary>
        Private Function GetView42() As KeyValuePair(Of String, String)

            ' ForMonth comes fourth here, before EmployeeNumber. In the accrual and advance views,
            ' EmployeeNumber is fourth. Argument order follows each store type's own property
            ' order, not a layout shared across views, so copying an argument list from a
            ' neighbouring view would put values in the wrong columns. AllowanceAmount,
            ' CalculatedAmount, TotalAmount and OriginalAmount are copied separately, and
            ' TotalAmount is not derived from the others in this text.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyPayrollAllowances", vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyPayrollAllowances" & vbCrLf &
                "        [BayanModel.Store.MonthlyPayrollAllowances](T1.MonthlyPayrollAllowances_ClusterCode, T1.MonthlyPayrollAllowances_PropertyCode, T1.MonthlyPayrollAllowances_PayMonth, T1.MonthlyPayrollAllowances_ForMonth, T1.MonthlyPayrollAllowances_EmployeeNumber, T1.MonthlyPayrollAllowances_AllowanceCode, T1.MonthlyPayrollAllowances_AllowanceDays, T1.MonthlyPayrollAllowances_AllowanceAmount, T1.MonthlyPayrollAllowances_CalculatedAllowanceDays, T1.MonthlyPayrollAllowances_CalculatedAmount, T1.MonthlyPayrollAllowances_TotalAmount, T1.MonthlyPayrollAllowances_OriginalAmount)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyPayrollAllowances_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyPayrollAllowances_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyPayrollAllowances_PayMonth, " & vbCrLf &
                "            T.ForMonth AS MonthlyPayrollAllowances_ForMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyPayrollAllowances_EmployeeNumber, " & vbCrLf &
                "            T.AllowanceCode AS MonthlyPayrollAllowances_AllowanceCode, " & vbCrLf &
                "            T.AllowanceDays AS MonthlyPayrollAllowances_AllowanceDays, " & vbCrLf &
                "            T.AllowanceAmount AS MonthlyPayrollAllowances_AllowanceAmount, " & vbCrLf &
                "            T.CalculatedAllowanceDays AS MonthlyPayrollAllowances_CalculatedAllowanceDays, " & vbCrLf &
                "            T.CalculatedAmount AS MonthlyPayrollAllowances_CalculatedAmount, " & vbCrLf &
                "            T.TotalAmount AS MonthlyPayrollAllowances_TotalAmount, " & vbCrLf &
                "            T.OriginalAmount AS MonthlyPayrollAllowances_OriginalAmount, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MonthlyPayrollAllowances AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the view for MonthlyPayrollCasualSheet. As with MonthlyPayroll, the store name
        ''' in the key is singular, while the source set named in the FROM clause is
        ''' MonthlyPayrollCasualSheets.
        ''' </summary>
        Private Function GetView43() As KeyValuePair(Of String, String)

            ' DailyRate, RegularDays, OffDays and TotalPay fill slots five to eight, and
            ' SCDailyRate and SCAmount close the list. TotalPay and SCAmount are read from the
            ' source row as they are; the query does not multiply any rate by any day count.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyPayrollCasualSheet", vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyPayrollCasualSheet" & vbCrLf &
                "        [BayanModel.Store.MonthlyPayrollCasualSheet](T1.MonthlyPayrollCasualSheet_ClusterCode, T1.MonthlyPayrollCasualSheet_PropertyCode, T1.MonthlyPayrollCasualSheet_PayMonth, T1.MonthlyPayrollCasualSheet_EmployeeNumber, T1.MonthlyPayrollCasualSheet_DailyRate, T1.MonthlyPayrollCasualSheet_RegularDays, T1.MonthlyPayrollCasualSheet_OffDays, T1.MonthlyPayrollCasualSheet_TotalPay, T1.MonthlyPayrollCasualSheet_SCDailyRate, T1.MonthlyPayrollCasualSheet_SCAmount)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyPayrollCasualSheet_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyPayrollCasualSheet_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyPayrollCasualSheet_PayMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyPayrollCasualSheet_EmployeeNumber, " & vbCrLf &
                "            T.DailyRate AS MonthlyPayrollCasualSheet_DailyRate, " & vbCrLf &
                "            T.RegularDays AS MonthlyPayrollCasualSheet_RegularDays, " & vbCrLf &
                "            T.OffDays AS MonthlyPayrollCasualSheet_OffDays, " & vbCrLf &
                "            T.TotalPay AS MonthlyPayrollCasualSheet_TotalPay, " & vbCrLf &
                "            T.SCDailyRate AS MonthlyPayrollCasualSheet_SCDailyRate, " & vbCrLf &
                "            T.SCAmount AS MonthlyPayrollCasualSheet_SCAmount, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MonthlyPayrollCasualSheets AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the view for MonthlyPayrollCityLedger. Its source set in the FROM clause is the
        ''' plural MonthlyPayrollCityLedgers, which differs from the singular store name used as the
        ''' key.
        ''' </summary>
        Private Function GetView44() As KeyValuePair(Of String, String)

            ' Notes is the seventh and final constructor argument, after DocumentNumber and
            ' CityLedgerAmount. A null Notes value in the source passes through unchanged, because
            ' the projection applies no default or conversion.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyPayrollCityLedger", vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyPayrollCityLedger" & vbCrLf &
                "        [BayanModel.Store.MonthlyPayrollCityLedger](T1.MonthlyPayrollCityLedger_ClusterCode, T1.MonthlyPayrollCityLedger_PropertyCode, T1.MonthlyPayrollCityLedger_PayMonth, T1.MonthlyPayrollCityLedger_EmployeeNumber, T1.MonthlyPayrollCityLedger_DocumentNumber, T1.MonthlyPayrollCityLedger_CityLedgerAmount, T1.MonthlyPayrollCityLedger_Notes)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyPayrollCityLedger_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyPayrollCityLedger_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyPayrollCityLedger_PayMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyPayrollCityLedger_EmployeeNumber, " & vbCrLf &
                "            T.DocumentNumber AS MonthlyPayrollCityLedger_DocumentNumber, " & vbCrLf &
                "            T.CityLedgerAmount AS MonthlyPayrollCityLedger_CityLedgerAmount, " & vbCrLf &
                "            T.Notes AS MonthlyPayrollCityLedger_Notes, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MonthlyPayrollCityLedgers AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the view for MonthlyPayrollDeductions. The key and the source set share one
        ''' name, and the shape matches the allowance view.
        ''' </summary>
        Private Function GetView45() As KeyValuePair(Of String, String)

            ' As in the allowance view, ForMonth sits fourth and EmployeeNumber fifth. The
            ' deduction-specific values come next: the stored, calculated and total amounts, then
            ' EmployerShareAmount, then DeductionDays and CalculatedDeductionDays last. Reordering
            ' any of these aliases without also reordering the store type's properties would write
            ' each value into its neighbour's column.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyPayrollDeductions", vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyPayrollDeductions" & vbCrLf &
                "        [BayanModel.Store.MonthlyPayrollDeductions](T1.MonthlyPayrollDeductions_ClusterCode, T1.MonthlyPayrollDeductions_PropertyCode, T1.MonthlyPayrollDeductions_PayMonth, T1.MonthlyPayrollDeductions_ForMonth, T1.MonthlyPayrollDeductions_EmployeeNumber, T1.MonthlyPayrollDeductions_DeductionCode, T1.MonthlyPayrollDeductions_DeductionAmount, T1.MonthlyPayrollDeductions_CalculatedAmount, T1.MonthlyPayrollDeductions_TotalAmount, T1.MonthlyPayrollDeductions_EmployerShareAmount, T1.MonthlyPayrollDeductions_DeductionDays, T1.MonthlyPayrollDeductions_CalculatedDeductionDays)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyPayrollDeductions_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyPayrollDeductions_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyPayrollDeductions_PayMonth, " & vbCrLf &
                "            T.ForMonth AS MonthlyPayrollDeductions_ForMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyPayrollDeductions_EmployeeNumber, " & vbCrLf &
                "            T.DeductionCode AS MonthlyPayrollDeductions_DeductionCode, " & vbCrLf &
                "            T.DeductionAmount AS MonthlyPayrollDeductions_DeductionAmount, " & vbCrLf &
                "            T.CalculatedAmount AS MonthlyPayrollDeductions_CalculatedAmount, " & vbCrLf &
                "            T.TotalAmount AS MonthlyPayrollDeductions_TotalAmount, " & vbCrLf &
                "            T.EmployerShareAmount AS MonthlyPayrollDeductions_EmployerShareAmount, " & vbCrLf &
                "            T.DeductionDays AS MonthlyPayrollDeductions_DeductionDays, " & vbCrLf &
                "            T.CalculatedDeductionDays AS MonthlyPayrollDeductions_CalculatedDeductionDays, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MonthlyPayrollDeductions AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the view for MonthlyPayrollLaborSheet, reading from the plural source set
        ''' MonthlyPayrollLaborSheets.
        ''' </summary>
        Private Function GetView46() As KeyValuePair(Of String, String)

            ' Hourly values follow the four leading columns: HourlyRate, RegularHours, OffHours
            ' and RegularPay, then XHRate, ExtraHours and ExtraPay, and TotalPay last. Every pay
            ' figure is copied from the source row as it stands, so no relation among rates, hours
            ' and pay is enforced by this view.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyPayrollLaborSheet", vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyPayrollLaborSheet" & vbCrLf &
                "        [BayanModel.Store.MonthlyPayrollLaborSheet](T1.MonthlyPayrollLaborSheet_ClusterCode, T1.MonthlyPayrollLaborSheet_PropertyCode, T1.MonthlyPayrollLaborSheet_PayMonth, T1.MonthlyPayrollLaborSheet_EmployeeNumber, T1.MonthlyPayrollLaborSheet_HourlyRate, T1.MonthlyPayrollLaborSheet_RegularHours, T1.MonthlyPayrollLaborSheet_OffHours, T1.MonthlyPayrollLaborSheet_RegularPay, T1.MonthlyPayrollLaborSheet_XHRate, T1.MonthlyPayrollLaborSheet_ExtraHours, T1.MonthlyPayrollLaborSheet_ExtraPay, T1.MonthlyPayrollLaborSheet_TotalPay)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyPayrollLaborSheet_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyPayrollLaborSheet_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyPayrollLaborSheet_PayMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyPayrollLaborSheet_EmployeeNumber, " & vbCrLf &
                "            T.HourlyRate AS MonthlyPayrollLaborSheet_HourlyRate, " & vbCrLf &
                "            T.RegularHours AS MonthlyPayrollLaborSheet_RegularHours, " & vbCrLf &
                "            T.OffHours AS MonthlyPayrollLaborSheet_OffHours, " & vbCrLf &
                "            T.RegularPay AS MonthlyPayrollLaborSheet_RegularPay, " & vbCrLf &
                "            T.XHRate AS MonthlyPayrollLaborSheet_XHRate, " & vbCrLf &
                "            T.ExtraHours AS MonthlyPayrollLaborSheet_ExtraHours, " & vbCrLf &
                "            T.ExtraPay AS MonthlyPayrollLaborSheet_ExtraPay, " & vbCrLf &
                "            T.TotalPay AS MonthlyPayrollLaborSheet_TotalPay, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MonthlyPayrollLaborSheets AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the view for MonthlyPayrollTaxCalculation, reading from the plural source set
        ''' MonthlyPayrollTaxCalculations.
        ''' </summary>
        Private Function GetView47() As KeyValuePair(Of String, String)

            ' ForMonth again comes fourth, and RecordNumber follows EmployeeNumber. The alias
            ' MonthlyPayrollTaxCalculation_TaxableIncome does not collide with
            ' MonthlyPayroll_TaxableIncome in the MonthlyPayroll view. Each view is a separate
            ' query, and the type prefix keeps names apart even within one query. AllowanceCode is
            ' the final argument.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyPayrollTaxCalculation", vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyPayrollTaxCalculation" & vbCrLf &
                "        [BayanModel.Store.MonthlyPayrollTaxCalculation](T1.MonthlyPayrollTaxCalculation_ClusterCode, T1.MonthlyPayrollTaxCalculation_PropertyCode, T1.MonthlyPayrollTaxCalculation_PayMonth, T1.MonthlyPayrollTaxCalculation_ForMonth, T1.MonthlyPayrollTaxCalculation_EmployeeNumber, T1.MonthlyPayrollTaxCalculation_RecordNumber, T1.MonthlyPayrollTaxCalculation_RecordDescription, T1.MonthlyPayrollTaxCalculation_ExemptionAmount, T1.MonthlyPayrollTaxCalculation_TaxableIncome, T1.MonthlyPayrollTaxCalculation_RecordType, T1.MonthlyPayrollTaxCalculation_TaxPercent, T1.MonthlyPayrollTaxCalculation_ExemptionTypeID, T1.MonthlyPayrollTaxCalculation_AllowanceCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyPayrollTaxCalculation_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyPayrollTaxCalculation_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyPayrollTaxCalculation_PayMonth, " & vbCrLf &
                "            T.ForMonth AS MonthlyPayrollTaxCalculation_ForMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyPayrollTaxCalculation_EmployeeNumber, " & vbCrLf &
                "            T.RecordNumber AS MonthlyPayrollTaxCalculation_RecordNumber, " & vbCrLf &
                "            T.RecordDescription AS MonthlyPayrollTaxCalculation_RecordDescription, " & vbCrLf &
                "            T.ExemptionAmount AS MonthlyPayrollTaxCalculation_ExemptionAmount, " & vbCrLf &
                "            T.TaxableIncome AS MonthlyPayrollTaxCalculation_TaxableIncome, " & vbCrLf &
                "            T.RecordType AS MonthlyPayrollTaxCalculation_RecordType, " & vbCrLf &
                "            T.TaxPercent AS MonthlyPayrollTaxCalculation_TaxPercent, " & vbCrLf &
                "            T.ExemptionTypeID AS MonthlyPayrollTaxCalculation_ExemptionTypeID, " & vbCrLf &
                "            T.AllowanceCode AS MonthlyPayrollTaxCalculation_AllowanceCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MonthlyPayrollTaxCalculations AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the view for MonthlyPayrollVacations. The key and the source set share one name.
        ''' </summary>
        Private Function GetView48() As KeyValuePair(Of String, String)

            ' OpenBalance, Added, Taken, Paid, Adjustment and CloseBalance fill slots six to
            ' eleven in that order. CloseBalance is copied as stored rather than computed from the
            ' other five. For instance, a source row with an opening balance of 10, 2 added and 3
            ' taken keeps whatever closing balance it already holds, so this view imposes no
            ' balance rule.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyPayrollVacations", vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyPayrollVacations" & vbCrLf &
                "        [BayanModel.Store.MonthlyPayrollVacations](T1.MonthlyPayrollVacations_ClusterCode, T1.MonthlyPayrollVacations_PropertyCode, T1.MonthlyPayrollVacations_PayMonth, T1.MonthlyPayrollVacations_EmployeeNumber, T1.MonthlyPayrollVacations_VacationTypeCode, T1.MonthlyPayrollVacations_OpenBalance, T1.MonthlyPayrollVacations_Added, T1.MonthlyPayrollVacations_Taken, T1.MonthlyPayrollVacations_Paid, T1.MonthlyPayrollVacations_Adjustment, T1.MonthlyPayrollVacations_CloseBalance)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyPayrollVacations_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyPayrollVacations_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyPayrollVacations_PayMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyPayrollVacations_EmployeeNumber, " & vbCrLf &
                "            T.VacationTypeCode AS MonthlyPayrollVacations_VacationTypeCode, " & vbCrLf &
                "            T.OpenBalance AS MonthlyPayrollVacations_OpenBalance, " & vbCrLf &
                "            T.Added AS MonthlyPayrollVacations_Added, " & vbCrLf &
                "            T.Taken AS MonthlyPayrollVacations_Taken, " & vbCrLf &
                "            T.Paid AS MonthlyPayrollVacations_Paid, " & vbCrLf &
                "            T.Adjustment AS MonthlyPayrollVacations_Adjustment, " & vbCrLf &
                "            T.CloseBalance AS MonthlyPayrollVacations_CloseBalance, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MonthlyPayrollVacations AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the view for Occupations. Unlike the payroll views above, its leading columns
        ''' are only ClusterCode and PropertyCode, with no PayMonth or EmployeeNumber.
        ''' </summary>
        Private Function GetView49() As KeyValuePair(Of String, String)

            ' OccupationCode is third, followed by the two name columns, InterfaceCode,
            ' Description and Active, with BOTCodeValue last. Active is copied as a plain column
            ' and does not act as a filter, so inactive occupations are included in the store rows
            ' as well.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.Occupations", vbCrLf &
                "    SELECT VALUE -- Constructing Occupations" & vbCrLf &
                "        [BayanModel.Store.Occupations](T1.Occupations_ClusterCode, T1.Occupations_PropertyCode, T1.Occupations_OccupationCode, T1.Occupations_OccupationName, T1.Occupations_OccupationNameAlternate, T1.Occupations_InterfaceCode, T1.Occupations_Description, T1.Occupations_Active, T1.Occupations_BOTCodeValue)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS Occupations_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS Occupations_PropertyCode, " & vbCrLf &
                "            T.OccupationCode AS Occupations_OccupationCode, " & vbCrLf &
                "            T.OccupationName AS Occupations_OccupationName, " & vbCrLf &
                "            T.OccupationNameAlternate AS Occupations_OccupationNameAlternate, " & vbCrLf &
                "            T.InterfaceCode AS Occupations_InterfaceCode, " & vbCrLf &
                "            T.Description AS Occupations_Description, " & vbCrLf &
                "            T.Active AS Occupations_Active, " & vbCrLf &
                "            T.BOTCodeValue AS Occupations_BOTCodeValue, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.Occupations AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the view for OfficialDocumentTypes. Its key and source set share one name, and
        ''' its leading columns are the cluster and property codes.
        ''' </summary>
        Private Function GetView50() As KeyValuePair(Of String, String)

            ' DocumentNumberRequired and ExpiryDateRequired are the sixth and seventh arguments
            ' and are copied as stored. The view only carries these flags; it does not check
            ' whether any document actually meets them.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.OfficialDocumentTypes", vbCrLf &
                "    SELECT VALUE -- Constructing OfficialDocumentTypes" & vbCrLf &
                "        [BayanModel.Store.OfficialDocumentTypes](T1.OfficialDocumentTypes_ClusterCode, T1.OfficialDocumentTypes_PropertyCode, T1.OfficialDocumentTypes_DocumentTypeCode, T1.OfficialDocumentTypes_DocumentTypeName, T1.OfficialDocumentTypes_DocumentTypeNameAlternate, T1.OfficialDocumentTypes_DocumentNumberRequired, T1.OfficialDocumentTypes_ExpiryDateRequired)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS OfficialDocumentTypes_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS OfficialDocumentTypes_PropertyCode, " & vbCrLf &
                "            T.DocumentTypeCode AS OfficialDocumentTypes_DocumentTypeCode, " & vbCrLf &
                "            T.DocumentTypeName AS OfficialDocumentTypes_DocumentTypeName, " & vbCrLf &
                "            T.DocumentTypeNameAlternate AS OfficialDocumentTypes_DocumentTypeNameAlternate, " & vbCrLf &
                "            T.DocumentNumberRequired AS OfficialDocumentTypes_DocumentNumberRequired, " & vbCrLf &
                "            T.ExpiryDateRequired AS OfficialDocumentTypes_ExpiryDateRequired, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.OfficialDocumentTypes AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the view for OvertimeTypes, the final view in this part of the class, built the
        ''' same way as the rest.
        ''' </summary>
        Private Function GetView51() As KeyValuePair(Of String, String)

            ' Worked trace: T.OTRate is aliased OvertimeTypes_OTRate and fills the sixth
            ' constructor slot, after ClusterCode, PropertyCode, OTTypeCode, OTTypeName and
            ' OTTypeNameAlternate. The rate is copied without scaling, so a source value of 1.5
            ' reaches the store row as 1.5.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.OvertimeTypes", vbCrLf &
                "    SELECT VALUE -- Constructing OvertimeTypes" & vbCrLf &
                "        [BayanModel.Store.OvertimeTypes](T1.OvertimeTypes_ClusterCode, T1.OvertimeTypes_PropertyCode, T1.OvertimeTypes_OTTypeCode, T1.OvertimeTypes_OTTypeName, T1.OvertimeTypes_OTTypeNameAlternate, T1.OvertimeTypes_OTRate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS OvertimeTypes_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS OvertimeTypes_PropertyCode, " & vbCrLf &
                "            T.OTTypeCode AS OvertimeTypes_OTTypeCode, " & vbCrLf &
                "            T.OTTypeName AS OvertimeTypes_OTTypeName, " & vbCrLf &
                "            T.OTTypeNameAlternate AS OvertimeTypes_OTTypeNameAlternate, " & vbCrLf &
                "            T.OTRate AS OvertimeTypes_OTRate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.OvertimeTypes AS T" & vbCrLf &
                "    ) AS T1")
        End Function

    End Class

End Namespace
