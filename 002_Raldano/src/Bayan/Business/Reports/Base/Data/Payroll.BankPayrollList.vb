Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports

Partial Public MustInherit Class BayanReportBase

    ''' <summary>
    ''' The bank payroll list: one row per bank transfer of the report's employees in the considered pay
    ''' months (only the selected bank branches where the filter restricts them), with its currency, bank
    ''' and branch; with the cash list option, one cash row more per payroll line that has no transfer,
    ''' carrying its net salary. Rows come ordered by currency, bank, branch and employee, the order the
    ''' report groups them in.
    ''' </summary>
    Public Function GetBankPayrollListDS() As List(Of BankPayrollList)
        ' When no pay months are set yet, CreatePayMonthList is asked to build them by pay month
        ' before the list is read, so the month filters below work on that list.
        If ConsideredPayrollMonths.Count = 0 Then CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim Months = ConsideredPayrollMonths
        ' These are the employee numbers the report filter covers. Both the payroll lines and the
        ' employee records below are limited to them.
        Dim Employees = GetFilterView().Select(Function(F) F.EmployeeNumber).ToList()
        Dim Branches As New List(Of String)
        ' An empty Branches list means no branch limit in the transfer loop. It is filled only
        ' outside design view, and only when the bank branch selection applies to this filter.
        If Not DesignView AndAlso Helper.ConsiderSelectionArray(FilterCriteiraObj, MultiSelectionArrays.BankBranches) Then
            Branches = Helper.GetBankBranchesArray(DataContext, ClusterCode, PropertyCode, SessionID)
        End If
        ' The cash rows are off in design view, whatever the option says.
        Dim ShowCash = Not DesignView AndAlso Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowCashList)
        ' This starts as All. It is replaced only when the other-options list holds a non-empty
        ' entry whose description equals the lexicon text for the BankTransferTypeEnum type name,
        ' and then by the first selected value. It is only written onto each row; no row is
        ' filtered by it here.
        Dim TransferType = BankTransferTypeEnum.All
        Dim TransferTypeLexicon = Lexicon.GetLexicon(GetType(BankTransferTypeEnum).Name)
        If Not DesignView AndAlso FilterCriteiraObj.OtherOptionsSelectionList.Any(Function(x) x IsNot Nothing AndAlso x.Value IsNot Nothing AndAlso x.Description = TransferTypeLexicon) Then
            Dim Selected = Helper.GetSelectedOtherOptionValue(Of BankTransferTypeEnum)(FilterCriteiraObj)
            If Selected.Count > 0 Then TransferType = Selected.First
        End If

        ' All payrolls of the months are read into memory and then narrowed to the filtered
        ' employees.
        Dim Payrolls = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, Months).ToList().
            Where(Function(P) Employees.Contains(P.EmployeeNumber)).ToList()
        ' Transfers, currencies, branches, banks and employees are each loaded once into a list,
        ' then matched per payroll in memory.
        Dim Transfers = DataContext.Set(Of Entities.MonthlyPayrollBankTransfer)().
            Where(Function(T) T.ClusterCode = ClusterCode And T.PropertyCode = PropertyCode And Months.Contains(T.PayMonth)).ToList()
        Dim Currencies = DataContext.Set(Of Entities.Currency)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        Dim BankBranches = DataContext.Set(Of Entities.BankBranch)().Where(Function(B) B.ClusterCode = ClusterCode).ToList()
        Dim Banks = DataContext.Set(Of Entities.Bank)().Where(Function(B) B.ClusterCode = ClusterCode).ToList()
        Dim EmployeeRows = DataContext.Set(Of Entities.Employee)().
            Where(Function(E) E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode And Employees.Contains(E.EmployeeNumber)).ToList()

        Dim Result As New List(Of BankPayrollList)
        For Each Payroll In Payrolls
            ' These are all transfers of this employee and pay month, before the branch filter.
            ' The cash check below counts these, so a payroll whose transfers all sit at
            ' unselected branches gets neither a bank row nor a cash row.
            Dim PayrollTransfers = Transfers.Where(Function(T) T.EmployeeNumber = Payroll.EmployeeNumber And T.PayMonth = Payroll.PayMonth).ToList()
            ' With no branch limit every transfer passes; otherwise only transfers at a selected
            ' branch code pass. A missing transfer amount counts as 0.
            For Each Transfer In PayrollTransfers.Where(Function(T) Branches.Count = 0 OrElse Branches.Contains(T.BankBranchCode))
                Dim Row = NewBankPayrollListRow(Payroll, EmployeeRows, Currencies, TransferType, If(Transfer.TransferAmount, 0), False)
                Row.BankBranchCode = Transfer.BankBranchCode
                Row.AccountNumber = Transfer.BankAccountNumber
                Row.IBAN = Transfer.IBAN
                ' Branch and bank names are filled only when the codes resolve. An unknown branch
                ' leaves BankCode and all bank and branch names Nothing.
                Dim Branch = BankBranches.FirstOrDefault(Function(B) B.BankBranchCode = Transfer.BankBranchCode)
                If Branch IsNot Nothing Then
                    Row.BankBranchName = Branch.BankBranchName
                    Row.BankBranchNameAlternate = Branch.BankBranchNameAlternate
                    Row.BankCode = Branch.BankCode
                    Dim Bank = Banks.FirstOrDefault(Function(B) B.BankCode = Branch.BankCode)
                    If Bank IsNot Nothing Then
                        Row.BankName = Bank.BankName
                        Row.BankNameAlternate = Bank.BankNameAlternate
                    End If
                End If
                Result.Add(Row)
            Next
            ' A cash row needs the option on, no transfer at all for the payroll, and a net salary
            ' that is neither missing nor zero. It carries the net salary as its amount, has Cash
            ' = True, and has no bank fields.
            If ShowCash AndAlso PayrollTransfers.Count = 0 AndAlso If(Payroll.NetSalary, 0) <> 0 Then
                Result.Add(NewBankPayrollListRow(Payroll, EmployeeRows, Currencies, TransferType, If(Payroll.NetSalary, 0), True))
            End If
        Next
        ' Cash rows have no bank or branch code. The default string comparer puts Nothing before
        ' any text, so within a currency the cash rows sort ahead of the bank rows.
        Return Result.OrderBy(Function(R) R.CurrencyCode).ThenBy(Function(R) R.BankCode).ThenBy(Function(R) R.BankBranchCode).ThenBy(Function(R) R.EmployeeNumber).ToList()
    End Function

    ''' <summary>
    ''' Builds the fields that bank rows and cash rows share. Names come from the first employee
    ''' with the payroll's number, and the currency details from the cluster currency of the
    ''' payroll's code. A failed lookup leaves its fields Nothing.
    ''' </summary>
    Private Function NewBankPayrollListRow(Payroll As Entities.MonthlyPayroll, Employees As List(Of Entities.Employee), Currencies As List(Of Entities.Currency), TransferType As BankTransferTypeEnum, Amount As Decimal, Cash As Boolean) As BankPayrollList
        Dim Row As New BankPayrollList With {
            .ClusterCode = Payroll.ClusterCode,
            .PropertyCode = Payroll.PropertyCode,
            .EmployeeNumber = Payroll.EmployeeNumber,
            .CurrencyCode = Payroll.CurrencyCode,
            .BankTransferType = TransferType.ToString(),
            .TransferAmount = Amount,
            .Cash = Cash}
        Dim Employee = Employees.FirstOrDefault(Function(E) E.EmployeeNumber = Payroll.EmployeeNumber)
        If Employee IsNot Nothing Then
            Row.EmployeeShortName = Employee.EmployeeShortName
            Row.EmployeeStandardName = Employee.EmployeeStandardName
            Row.EmployeeFullName = Employee.EmployeeFullName
            Row.EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate
            Row.EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate
            Row.EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate
        End If
        Dim Currency = Currencies.FirstOrDefault(Function(C) C.CurrencyCode = Payroll.CurrencyCode)
        If Currency IsNot Nothing Then
            Row.CurrencyName = Currency.CurrencyName
            Row.CurrencyNameAlternate = Currency.CurrencyNameAlternate
            ' The format gets one zero per decimal place of the currency, so a currency with 2
            ' decimals gives "#,##0.00".
            Row.CurrencyFormat = "#,##0." & New String("0"c, Currency.CurrencyDecimals)
        End If
        Return Row
    End Function

End Class

Partial Public Module Helper

    ''' <summary>The bank branch codes selected on the filter page of this session.</summary>
    Public Function GetBankBranchesArray(ByRef DataContext As BayanEntities, ClusterCode As String, PropertyCode As String, SessionID As String) As List(Of String)
        ' Reads the branch codes stored for this cluster, property and session. An empty result
        ' means GetBankPayrollListDS lets every branch through.
        Dim prst As New Persistence.DBContext.BankBranchesArrayPrst(DataContext)
        Return (From B In prst.GetAll Where B.ClusterCode = ClusterCode AndAlso B.PropertyCode = PropertyCode AndAlso B.SessionID = SessionID
                Select B.BankBranchCode).ToList
    End Function

End Module

End Namespace
