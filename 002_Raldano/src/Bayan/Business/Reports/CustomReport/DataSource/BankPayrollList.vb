Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base

Namespace Bayan.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' Builds the rows of the bank payroll list report on top of MonthlyPayroll. Each
    ''' filter-derived property below is recomputed from FilterCriteiraObj on every read. Design
    ''' view forces the unfiltered defaults, and the backing fields only hold the last value read.
    ''' </summary>
    Public Class BankPayrollList
        Inherits Base.MonthlyPayroll


#Region " Properties"

        ''' <summary>
        ''' Recomputed on every read, and the backing field only keeps the last result. Design view
        ''' returns All so the layout runs unfiltered.
        ''' </summary>
        Private ReadOnly Property BankTransferType As BankTransferTypeEnum
            Get
                If DesginView = True Then
                    _BankTransferType = BankTransferTypeEnum.All
                Else
                    _BankTransferType = Helper.GetBankTransferType(FilterCriteiraObj)
                End If
                Return _BankTransferType
            End Get
        End Property

        ''' <summary>
        ''' Written by the BankTransferType getter; nothing else in this class reads it.
        ''' </summary>
        Private _BankTransferType As BankTransferTypeEnum

        ''' <summary>
        ''' Calls Helper.GetBankTransferType again rather than reading BankTransferType, so the two
        ''' stay in step only while that helper gives the same answer for the same filter. Design
        ''' view gives False, so design layouts show no cash rows.
        ''' </summary>
        Public ReadOnly Property ShowCashList As Boolean
            Get
                If DesginView = True Then
                    _ShowCashList = False
                Else
                    ' Cash payments are shown whenever the filter narrows the transfer type.
                    ' Choosing All hides them.
                    _ShowCashList = Helper.GetBankTransferType(FilterCriteiraObj) <> BankTransferTypeEnum.All
                End If
                Return _ShowCashList
            End Get
        End Property
        Private _ShowCashList As Boolean
#End Region

#Region " Branches"

        ''' <summary>
        ''' True only outside design view and when Helper.ConsiderSelectionArray reports that the
        ''' filter uses the bank-branch selection. BankBranchesArray uses it to choose between an
        ''' empty list and a lookup.
        ''' </summary>
        Private ReadOnly Property ConsiderBankBranchesArray As Boolean
            Get
                If DesginView = True Then
                    _ConsiderBankBranchesArray = False
                Else
                    _ConsiderBankBranchesArray = Helper.ConsiderSelectionArray(FilterCriteiraObj, MultiSelectionArrays.BankBranches)
                End If
                Return _ConsiderBankBranchesArray
            End Get
        End Property
        Private _ConsiderBankBranchesArray As Boolean

        Public ReadOnly Property BankBranchesArray As List(Of String)
            Get
                ' Design view, or a filter that does not restrict branches, yields an empty list
                ' rather than a branch lookup.
                If DesginView = True OrElse ConsiderBankBranchesArray = False Then
                    _BankBranchesArray = New List(Of String)
                Else
                    ' Branch codes are read by cluster, property and session, not from the filter
                    ' object itself.
                    _BankBranchesArray = Helper.GetBankBranchesArray(DataContext, ClusterCode, PropertyCode, SessionID)
                End If
                Return _BankBranchesArray
            End Get
        End Property
        Private _BankBranchesArray As List(Of String)
#End Region

#Region "Constructors"

        ''' <summary>
        ''' Hands every argument unchanged to the MonthlyPayroll constructor; none of the ByRef
        ''' parameters is reassigned here.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByRef DesignViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, FilterCriteiraObjParameter, DesignViewParameter)
        End Sub

#End Region



        ''' <summary>
        ''' One row per bank transfer of the employees and months in FilterView within the considered pay
        ''' months (only the selected bank branches where the filter restricts them), with currency, bank and
        ''' branch; with ShowCashList, one cash row more per payroll record that has no transfer, carrying its
        ''' net salary.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' Called with ByPayMonth before ConsideredPayrollMonths is used by the payroll query
            ' and the transfer query below.
            CreatePayMonthList(PeriodEnum.ByPayMonth)
            ' Branches and TransferType are read once into locals because their properties call
            ' the helpers again on every access.
            Dim Branches = BankBranchesArray
            ' The enum name is stored as text on every row, cash rows included; in design view it
            ' is the name of All.
            Dim TransferType = BankTransferType.ToString()
            Dim Filters = FilterView.ToList()
            ' The payrolls are materialised before the join, so matching against the in-memory
            ' FilterView list happens in memory. A payroll yields one match per filter row with
            ' the same four keys, so repeated filter rows would repeat its rows.
            Dim Payrolls = (From Payroll In FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths).ToList()
                            Join Filter In Filters On Payroll.ClusterCode Equals Filter.ClusterCode And Payroll.PropertyCode Equals Filter.PropertyCode And Payroll.PayMonth Equals Filter.PayMonth And Payroll.EmployeeNumber Equals Filter.EmployeeNumber
                            Select Payroll).ToList()
            ' Transfers for all considered months of this cluster and property are loaded in one
            ' query, then matched per payroll in memory by employee number and pay month.
            Dim Transfers = DataContext.Set(Of Entities.MonthlyPayrollBankTransfer)().Where(Function(x) x.ClusterCode = ClusterCode And x.PropertyCode = PropertyCode And ConsideredPayrollMonths.Contains(x.PayMonth)).ToList()
            Dim Result As New List(Of Global.Raldano.Bayan.Business.Reports.Views.Custom.Payroll.BankPayrollList)
            For Each Payroll In Payrolls
                Dim PayrollTransfers = Transfers.Where(Function(t) t.EmployeeNumber = Payroll.EmployeeNumber And t.PayMonth = Payroll.PayMonth).ToList()
                ' An empty Branches list means no branch restriction. Example: with Branches
                ' {"B1"} and transfers in B1 and B2, only the B1 transfer becomes a row. The B2
                ' transfer still counts in PayrollTransfers, so that payroll gets no cash row
                ' either.
                For Each Transfer In PayrollTransfers.Where(Function(t) Branches.Count = 0 OrElse Branches.Contains(t.BankBranchCode))
                    ' A null TransferAmount becomes 0, so the row is still listed.
                    Dim Row = NewRow(Payroll, TransferType, If(Transfer.TransferAmount, 0), False)
                    Row.BankBranchCode = Transfer.BankBranchCode
                    Row.AccountNumber = Transfer.BankAccountNumber
                    Row.IBAN = Transfer.IBAN
                    ' Branch and bank details are copied only when the navigations are loaded;
                    ' otherwise those row fields keep their defaults.
                    If Transfer.BankBranch IsNot Nothing Then
                        Row.BankBranchName = Transfer.BankBranch.BankBranchName
                        Row.BankBranchNameAlternate = Transfer.BankBranch.BankBranchNameAlternate
                        Row.BankCode = Transfer.BankBranch.BankCode
                        If Transfer.BankBranch.Bank IsNot Nothing Then
                            Row.BankName = Transfer.BankBranch.Bank.BankName
                            Row.BankNameAlternate = Transfer.BankBranch.Bank.BankNameAlternate
                        End If
                    End If
                    Result.Add(Row)
                Next
                ' ShowCashList is evaluated again for each payroll. A cash row needs a payroll
                ' with no transfers at all, counted before the branch filter, and a nonzero net
                ' salary; a null NetSalary counts as 0 and is skipped. Example: NetSalary 1500
                ' with no transfers gives one row with TransferAmount 1500 and Cash True.
                If ShowCashList AndAlso PayrollTransfers.Count = 0 AndAlso If(Payroll.NetSalary, 0) <> 0 Then
                    Result.Add(NewRow(Payroll, TransferType, If(Payroll.NetSalary, 0), True))
                End If
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Fills the fields shared by transfer and cash rows. Bank, branch and account fields are
        ''' left unset, which is how cash rows reach the report.
        ''' </summary>
        Private Function NewRow(Payroll As Entities.MonthlyPayroll, TransferType As String, Amount As Decimal, Cash As Boolean) As Global.Raldano.Bayan.Business.Reports.Views.Custom.Payroll.BankPayrollList
            Dim Row As New Global.Raldano.Bayan.Business.Reports.Views.Custom.Payroll.BankPayrollList With {
                .ClusterCode = Payroll.ClusterCode,
                .PropertyCode = Payroll.PropertyCode,
                .EmployeeNumber = Payroll.EmployeeNumber,
                .CurrencyCode = Payroll.CurrencyCode,
                .BankTransferType = TransferType,
                .TransferAmount = Amount,
                .Cash = Cash}
            ' Employee names are copied only when the Employee navigation is loaded; otherwise
            ' they stay unset.
            If Payroll.Employee IsNot Nothing Then
                Row.EmployeeShortName = Payroll.Employee.EmployeeShortName
                Row.EmployeeStandardName = Payroll.Employee.EmployeeStandardName
                Row.EmployeeFullName = Payroll.Employee.EmployeeFullName
                Row.EmployeeShortNameAlternate = Payroll.Employee.EmployeeShortNameAlternate
                Row.EmployeeStandardNameAlternate = Payroll.Employee.EmployeeStandardNameAlternate
                Row.EmployeeFullNameAlternate = Payroll.Employee.EmployeeFullNameAlternate
            End If
            ' Currency name and format string likewise stay unset when Currency is not loaded.
            If Payroll.Currency IsNot Nothing Then
                Row.CurrencyName = Payroll.Currency.CurrencyName
                Row.CurrencyNameAlternate = Payroll.Currency.CurrencyNameAlternate
                Row.CurrencyFormat = Payroll.Currency.FormatString
            End If
            Return Row
        End Function
    End Class

End Namespace
