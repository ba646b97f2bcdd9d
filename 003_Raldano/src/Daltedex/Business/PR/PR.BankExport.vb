' Builds payroll bank transfer export files for banks tied to external interfaces, and summarises
' what was exported. ExportBankFile first checks that the interface table has rows for the
' request. It then narrows the interface banks by bank code, validates account numbers, and loops
' over each external interface. For each one it writes either one file or one file per currency,
' may upload it by FTP, and asks GetExportBanksDetailsView for per-bank totals. Those totals build
' up in ByRef counters shared across all interfaces and become the returned Summary. One
' SqlConnection, built from the cluster's database schema, is passed to every raw SQL helper in a
' run.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports System.Collections
Imports Raldano.Daltedex.Interfaces
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Entities.Extensions
Imports System.Data.Entity
Imports Raldano.Daltedex.Persistence.DBContext

Imports System.Transactions

Namespace Daltedex.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR

    ''' <summary>
    ''' Returns the branches of one bank in a cluster and property, keeping a branch when either its
    ''' own InterfaceCode or its parent bank's InterfaceCode is set.
    ''' </summary>
    Public Function GetBankBranchesForExternalInterfaces(ClusterCode As String, PropertyCode As String, BankCode As String) As System.Collections.Generic.List(Of BankBranch)

        ' The Where is only composed here; the query runs when ToList is called below.
        Dim Query = New BankBranchPrst(DataContext).GetAll().Where(Function(Bank) Bank.ClusterCode = ClusterCode AndAlso _
                                                                    Bank.PropertyCode = PropertyCode AndAlso _
                                                                    Bank.BankCode = BankCode AndAlso _
                                                                    (Bank.Bank.InterfaceCode IsNot Nothing OrElse _
                                                                     Bank.InterfaceCode IsNot Nothing))

        Return Query.ToList

    End Function

    ''' <summary>
    ''' Runs the whole export and returns per-bank details plus overall employee and amount totals.
    ''' It throws NoRecordToBeExportedException at three points: when the interface table has no
    ''' matching rows, when no interface bank matches, and when no detail rows are produced.
    ''' </summary>
    Public Function ExportBankFile(ClusterCode As String, PropertyCode As String, PayMonth As String, BankCode As String, BankBranchCode As String, ReferenceNumber As String, _
                                   AllCurrenciesInOneFile As Boolean, FolderPath As String) As Extensions.Views.Payroll.Postcalculation.BankExport.Summary Implements IPR.ExportBankFile

        Dim SQLDataAdaptor As SqlClient.SqlDataAdapter
        Dim ExportDataTabe As DataTable
        Dim ExportBanks As List(Of Bank)
        Dim BanksForExternalInterfaces As List(Of Bank)
        Dim GetCorporateInterfacesenum As List(Of ExternalInterface)
        Dim CorporatePayrollSQLConnection As SqlClient.SqlConnection
        Dim ST As Interfaces.ST.IST = GetST()
        Dim EmployeesWithNoAccountNumber As List(Of Extensions.Views.HR.EmployeeProfile.BasicDetails) = Nothing
        Dim ExportBanksDetails = New List(Of Extensions.Views.Payroll.Postcalculation.BankExport.Details)
        Dim Query As String
        Dim Summuary As Extensions.Views.Payroll.Postcalculation.BankExport.Summary
        Dim FileOutsheet As String
        Dim ReferenceFileName As String
        Dim isMultiCurrency As Boolean
        Dim CurrenciesStr As String
        Dim OverAllEmpCount As Decimal
        Dim OverAllTransferAmount As Decimal
        '------------------------------------------------------------------------------------------------------------------------
        Query = Nothing
        ' VB treats Nothing & String as the string, so clearing Query first is harmless. The table
        ' name comes from ST; the filter values go in as parameters.
        Query = Query & "Select * From " & ST.GetBankExternalInterface() & " as a Where ClusterCode=@ClusterCode And  PropertyCode= @PropertyCode"
        ' Each CASE pair turns a filter off when its parameter is blank. With @BankBranchCode = ''
        ' both sides become PropertyCode = @PropertyCode, which the earlier clause already
        ' guarantees. With @BankBranchCode = 'B1' it becomes BankBranchCode = 'B1'. The last
        ' clause keeps only banks whose own InterfaceCode is set, or that have at least one branch
        ' with an InterfaceCode.
        Query = Query & " And PayMonth= @PayMonth And (Case When @BankBranchCode = '' Then PropertyCode Else BankBranchCode End  = Case When @BankBranchCode = '' Then @PropertyCode else @BankBranchCode End ) " _
        & "And (Case When @BankCode = '' Then PropertyCode Else BankCode End = Case When @BankCode = '' Then @PropertyCode Else @BankCode End ) " _
        & "And (BankCode In (Select BankCode from Banks Where ClusterCode = @ClusterCode And PropertyCode = @PropertyCode And InterfaceCode is not null ) or (Select Count(BankBranchCode) " _
        & "from BankBranches Where ClusterCode= @ClusterCode And PropertyCode = @PropertyCode And BankCode = a.BankCode And InterfaceCode is not null ) <> 0)"
        Dim BankSchema = ST.GetDataBaseSchema(ClusterCode)
        ' SqlDataAdapter.Fill opens and closes a closed connection itself, so this connection is
        ' not opened here before being reused by the helper calls below.
        CorporatePayrollSQLConnection = Extensions.SQL.SqlConnection.GetConnection(BankSchema.ServerName, BankSchema.DBName, BankSchema.DBLoginName, BankSchema.DBLoginPassword)
        SQLDataAdaptor = New SqlClient.SqlDataAdapter(Query, CorporatePayrollSQLConnection)
        ' If(x, "") maps a Nothing argument to an empty string, so a missing bank or branch code
        ' takes the CASE bypass above rather than matching nothing.
        SQLDataAdaptor.SelectCommand.Parameters.AddWithValue("@ClusterCode", If(ClusterCode, ""))
        SQLDataAdaptor.SelectCommand.Parameters.AddWithValue("@PropertyCode", If(PropertyCode, ""))
        SQLDataAdaptor.SelectCommand.Parameters.AddWithValue("@PayMonth", If(PayMonth, ""))
        SQLDataAdaptor.SelectCommand.Parameters.AddWithValue("@BankBranchCode", If(BankBranchCode, ""))
        SQLDataAdaptor.SelectCommand.Parameters.AddWithValue("@BankCode", If(BankCode, ""))
        ExportDataTabe = New DataTable
        SQLDataAdaptor.Fill(ExportDataTabe)
        ' Stops before any file work when the interface table has nothing for this month and
        ' filter.
        If ExportDataTabe.DefaultView.Count = 0 Then
            Throw New Extensions.NoRecordToBeExportedException
        End If
        '--------------------------------------------------------------------------------------------------------
        'Get All Processed Banks For Bank Payment Code, And BankBranch For BankBranchCode.
        BanksForExternalInterfaces = GetBanksForExternalInterfaces(ClusterCode, PropertyCode)
        ' Without a bank code, every interface bank for the property is kept. This list is only
        ' used for the emptiness check, because the loop rebuilds ExportBanks for each interface.
        ExportBanks = New List(Of Bank)
        If Not String.IsNullOrWhiteSpace(BankCode) Then
            ExportBanks = BanksForExternalInterfaces.Where(Function(Frame) Frame.BankCode = BankCode).ToList
        Else
            ExportBanks = BanksForExternalInterfaces
        End If
        '----------------------------------------------------------------------------------------------------
        If ExportBanks.Count = 0 Then
            ' Reached when a bank code was given but no interface bank has that code.
            Throw New Extensions.NoRecordToBeExportedException
        End If
        '--------------------------------------------------------------------------------------------------
        'Check All BankEmployee has Account Number
        CheckAccountNumbers(ClusterCode _
                          , PropertyCode _
                          , PayMonth _
                          , BankCode _
                          , BankBranchCode _
                          , CorporatePayrollSQLConnection, EmployeesWithNoAccountNumber)
        '------------------------------------------------------------------------------------------------------
        'Get Interfaces That From Banks Has Payroll Interface.
        GetCorporateInterfacesenum = GetAllInterfacesForBankExporting(ClusterCode, PropertyCode).ToList
        '-----------------------------------------------------------------------------------------------------
        isMultiCurrency = ST.GetPayrollSetup(ClusterCode, PropertyCode).UseMutiCurrency
        ' One pass per external interface. Each pass writes that interface's file or files and
        ' appends its bank detail rows, so details from all interfaces end up in a single list.
        For Index As Integer = 0 To GetCorporateInterfacesenum.Count - 1
            If Not String.IsNullOrWhiteSpace(BankCode) Then
                ' Narrows to the banks mapped to this interface, and also to the requested bank
                ' when one was given.
                ExportBanks = BanksForExternalInterfaces.Where(Function(Frame) Frame.BankCode = BankCode And Frame.InterfaceCode = GetCorporateInterfacesenum(Index).InterfaceCode).ToList
            Else
                ExportBanks = BanksForExternalInterfaces.Where(Function(Frame) Frame.InterfaceCode = GetCorporateInterfacesenum(Index).InterfaceCode).ToList
            End If
            ' Despite its name, this holds a SQL-style list of quoted bank codes, for example
            ' banks A and B give 'A','B', after the loop. The trim below drops the trailing comma.
            CurrenciesStr = String.Empty
            If ExportBanks.Count = 0 Then
                ' With no banks the list becomes a single empty quoted value, so it is never
                ' blank.
                CurrenciesStr = "''"
            Else
                For BankIndex As Integer = 0 To ExportBanks.Count - 1
                    CurrenciesStr = CurrenciesStr & "'" & ExportBanks(BankIndex).BankCode & "',"
                Next
                If Not CurrenciesStr.Length = 0 Then
                    CurrenciesStr = CurrenciesStr.Substring(0, CurrenciesStr.Length - 1)
                End If
            End If

            ' Currency rows found for this interface. Their count decides whether a combined file
            ' is written, and each row drives one file in the per-currency path.
            Dim DTBankCurrencies = GetBankExportCurrencies(ClusterCode, PropertyCode, PayMonth, BankCode, BankBranchCode, GetCorporateInterfacesenum(Index).InterfaceCode, CorporatePayrollSQLConnection)
            ' In combined mode, one file holding all currencies is written per interface, and only
            ' when at least one currency row exists.
            If AllCurrenciesInOneFile Then
                If DTBankCurrencies.Count > 0 Then
                    ReferenceFileName = GetCorporateInterfacesenum(Index).FilePath
                    FileOutsheet = ""
                    ' FolderPath is joined with no separator added, so it must end with one unless
                    ' FilePath starts with one.
                    ReferenceFileName = FolderPath & ReferenceFileName
                    ST.CreateBankExternalInterfaceFile(ClusterCode, PropertyCode, GetCorporateInterfacesenum(Index).InterfaceCode, ReferenceFileName, PayMonth, FileOutsheet, CurrenciesStr, BankBranchCode, ReferenceNumber)
                    If GetCorporateInterfacesenum(Index).FTPSite <> "" Then
                        ' The remote name is FTPSite, a slash, and the text after the last
                        ' backslash of FilePath. For example "out\pay.txt" uploads as
                        ' site/pay.txt. A path with no backslash gives -1 + 1 = 0, so the whole
                        ' FilePath is used.
                        UploadFileFTP(GetCorporateInterfacesenum(Index).FTPSite & "/" & GetCorporateInterfacesenum(Index).FilePath.Substring(GetCorporateInterfacesenum(Index).FilePath.LastIndexOf("\") + 1), _
                                      GetCorporateInterfacesenum(Index).UserName, _
                                      GetCorporateInterfacesenum(Index).UserPassword, _
                                      ReferenceFileName)
                    End If
                End If
            Else
                ' In separate-currency mode, file creation and any upload are handled per currency
                ' by this helper, which also receives the multi-currency flag.
                CreateExternalInterfaceFiles(ClusterCode, PropertyCode, PayMonth, _
                                             GetCorporateInterfacesenum(Index), _
                                             DTBankCurrencies, _
                                             isMultiCurrency, _
                                             ReferenceNumber, _
                                             CurrenciesStr, _
                                             BankBranchCode, FolderPath)
            End If
            ' OverAllEmpCount is Decimal but the parameter is ByRef Integer. VB converts the value
            ' on the way in and copies the updated value back after each call, so totals carry
            ' over from one interface to the next.
            ExportBanksDetails.AddRange(GetExportBanksDetailsView(ClusterCode _
                                                            , PropertyCode _
                                                            , PayMonth _
                                                            , ExportBanks _
                                                            , GetCorporateInterfacesenum(Index).InterfaceCode _
                                                            , BankBranchCode _
                                                            , GetCorporateInterfacesenum(Index) _
                                                            , AllCurrenciesInOneFile _
                                                            , isMultiCurrency _
                                                            , OverAllTransferAmount _
                                                            , OverAllEmpCount _
                                                            , DTBankCurrencies _
                                                            , CorporatePayrollSQLConnection))
        Next
        ' All interfaces produced banks with no employee rows, so nothing counts as exported.
        If ExportBanksDetails.Count = 0 Then
            Throw New Extensions.NoRecordToBeExportedException
        End If
        Summuary = New Extensions.Views.Payroll.Postcalculation.BankExport.Summary
        Summuary.TotalEmployeeCount = CInt(OverAllEmpCount)
        Summuary.TotalTransferAmount = OverAllTransferAmount
        Summuary.Details = ExportBanksDetails
        Return Summuary
    End Function

    ''' <summary>
    ''' Returns the employees lacking an account number for the filter, or Nothing when none are
    ''' missing. An empty list is built here and handed to CheckAccountNumbers, and that same list
    ''' is returned when EmployeeWithoutAccountNumberException is caught. Any other exception
    ''' propagates.
    ''' </summary>
    Public Function GetEmployeeWithoutAccountNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, BankCode As String, BankBranchCode As String) As System.Collections.Generic.List(Of Extensions.Views.HR.EmployeeProfile.BasicDetails)

        Dim BankSchema = GetST().GetDataBaseSchema(ClusterCode)
        Dim CorporatePayrollSQLConnection As SqlClient.SqlConnection = Extensions.SQL.SqlConnection.GetConnection(BankSchema.ServerName, BankSchema.DBName, BankSchema.DBLoginName, BankSchema.DBLoginPassword)
        Dim EmployeeWithoutAccountNumber As New List(Of Extensions.Views.HR.EmployeeProfile.BasicDetails)
        Try
            CheckAccountNumbers(ClusterCode _
                              , PropertyCode _
                              , PayMonth _
                              , BankCode _
                              , BankBranchCode _
                              , CorporatePayrollSQLConnection, EmployeeWithoutAccountNumber)
            ' Reaching here means CheckAccountNumbers finished without raising the missing-account
            ' exception.
            Return Nothing
        Catch ex As Extensions.EmployeeWithoutAccountNumberException
            Return EmployeeWithoutAccountNumber
        End Try

    End Function

    ''' <summary>
    ''' Builds one detail row per bank, or per bank and currency, for a single interface, and adds
    ''' employee counts and converted amounts to the caller's ByRef totals. In combined mode each
    ''' bank is queried once with a blank currency code. Otherwise each bank is queried once for
    ''' each row in Currencies.
    ''' </summary>
    Private Function GetExportBanksDetailsView(ClusterCode As String, PropertyCode As String, PayMonth As String, ExportBanks As List(Of Bank), InterfaceCode As String, BankBranchCode As String, ExternalInterface As ExternalInterface, AllCurrenciesInOneFile As Boolean, UseMultiCurrency As Boolean, ByRef OverAllTransferAmount As Decimal, ByRef OverAllEmpCount As Integer, Currencies As DataRowCollection, SQLConnection As SqlClient.SqlConnection) As System.Collections.Generic.List(Of Extensions.Views.Payroll.Postcalculation.BankExport.Details)

        Dim ExportBankdetails As New List(Of Extensions.Views.Payroll.Postcalculation.BankExport.Details)
        Dim ReferenceFileName As String = ""
        Dim TotalTransferAmount As Decimal
        Dim ExportDataDTByCurency As DataTable
        Dim CurrenciesStr As String
        Dim CurrencyCode As String
        Dim ExportbankDetailsRow As Extensions.Views.Payroll.Postcalculation.BankExport.Details
        Dim EmployeeCount As Integer
        Dim BranchArray As String
        Dim TransferAmount As Decimal
        ' Counters and the branch list reset for each bank, so detail rows never mix banks.
        For BankIndex As Integer = 0 To ExportBanks.Count - 1
            TotalTransferAmount = 0
            TransferAmount = 0
            EmployeeCount = 0
            BranchArray = ""
            CurrencyCode = ""
            ' Here the list holds only the current bank's quoted code, so each query returns that
            ' bank's rows alone.
            CurrenciesStr = "'" & ExportBanks(BankIndex).BankCode & "'"
            If AllCurrenciesInOneFile Then
                ' CurrencyCode is still blank in this path, so the query covers all currencies of
                ' the bank.
                ExportDataDTByCurency = GetExternalEnterfaceDataTableByCurrencyCode(ClusterCode, PropertyCode, PayMonth, CurrencyCode, CurrenciesStr, BankBranchCode, InterfaceCode, SQLConnection)
                ReferenceFileName = ExternalInterface.FilePath
                Dim GroupBranchList = New List(Of String)
                For ExportBanIndex As Integer = 0 To ExportDataDTByCurency.Rows.Count - 1
                    TotalTransferAmount += ExportDataDTByCurency.Rows(ExportBanIndex)("TransferAmount")
                    Dim ExchlageRate As Decimal = 1
                    ' A DBNull rate converts to "", so a missing MasterExchangeRate falls back to
                    ' 1.
                    If Not ExportDataDTByCurency.DefaultView(ExportBanIndex)("MasterExchangeRate").ToString = "" Then
                        ExchlageRate = ExportDataDTByCurency.DefaultView(ExportBanIndex)("MasterExchangeRate")
                    End If
                    ' The amount is converted as TransferAmount × ExchangeRate ÷
                    ' MasterExchangeRate. For example, 1000 × 3.75 ÷ 1 = 3750, while 1000 × 3.75 ÷
                    ' 3.75 = 1000.
                    TransferAmount += (ExportDataDTByCurency.Rows(ExportBanIndex)("TransferAmount") * ExportDataDTByCurency.Rows(ExportBanIndex)("ExchangeRate") / ExchlageRate)
                    EmployeeCount += 1
                    Dim BankBranchName As Object = ExportDataDTByCurency.Rows(ExportBanIndex)("BankBranchName")
                    ' Branch names are kept once each, in order of first appearance, and joined
                    ' with commas. Rows from X, Y, X give "X,Y".
                    If Not GroupBranchList.Exists(Function(frame) frame = BankBranchName) Then
                        If String.IsNullOrEmpty(BranchArray) Then
                            BranchArray = ExportDataDTByCurency.Rows(ExportBanIndex)("BankBranchName")
                        Else
                            BranchArray = BranchArray + "," + ExportDataDTByCurency.Rows(ExportBanIndex)("BankBranchName")
                        End If
                        GroupBranchList.Add(BankBranchName)
                    End If
                Next
                ' Totals are added even when zero, but a detail row is created only if the bank
                ' had at least one employee row.
                OverAllEmpCount += EmployeeCount
                OverAllTransferAmount += TransferAmount
                If EmployeeCount > 0 Then
                    ExportbankDetailsRow = New Extensions.Views.Payroll.Postcalculation.BankExport.Details
                    ExportbankDetailsRow.BankName = ExportBanks(BankIndex).BankName
                    ExportbankDetailsRow.BankBranches = BranchArray
                    ExportbankDetailsRow.FilePath = ReferenceFileName
                    ExportbankDetailsRow.TotalEmployeeCount = EmployeeCount
                    ExportbankDetailsRow.TotalTransferAmount = TransferAmount
                    ExportBankdetails.Add(ExportbankDetailsRow)
                End If
                TotalTransferAmount = 0
                TransferAmount = 0
                EmployeeCount = 0
            Else
                For CuIndex As Integer = 0 To Currencies.Count - 1
                    ReferenceFileName = ""
                    If UseMultiCurrency Then
                        ' In multi-currency mode the currency code is placed before the extension.
                        ' For example, "C:\out\pay.txt" with USD becomes "C:\out\payUSD.txt", and
                        ' a name with no dot gets ".txt" added, as in "payUSD.txt".
                        ReferenceFileName = ExternalInterface.FilePath.Substring(ExternalInterface.FilePath.LastIndexOf("\") + 1)
                        Dim Sp() = ReferenceFileName.Split("."c)
                        If Sp.Length > 1 Then
                            ReferenceFileName = Sp(0) & Currencies(CuIndex)("CurrencyCode") & "." & Sp(1)
                        Else
                            ReferenceFileName = Sp(0) & Currencies(CuIndex)("CurrencyCode") & ".txt"
                        End If
                        ReferenceFileName = ExternalInterface.FilePath.Substring(0, ExternalInterface.FilePath.LastIndexOf("\") + 1) & ReferenceFileName
                    Else
                        ' Without multi-currency, every currency row of this bank reports the same
                        ' configured file path.
                        ReferenceFileName = ExternalInterface.FilePath
                    End If
                    CurrencyCode = Currencies(CuIndex)("CurrencyCode")
                    ' Each query is limited to one currency and to the current bank's code.
                    ExportDataDTByCurency = GetExternalEnterfaceDataTableByCurrencyCode(ClusterCode, PropertyCode, PayMonth, CurrencyCode, CurrenciesStr, BankBranchCode, InterfaceCode, SQLConnection)
                    Dim GroupBranchList = New List(Of String)
                    For ExportBanIndex As Integer = 0 To ExportDataDTByCurency.DefaultView.Count - 1
                        TotalTransferAmount += ExportDataDTByCurency.DefaultView(ExportBanIndex)("TransferAmount")
                        Dim ExchlageRate As Decimal = 1
                        If Not ExportDataDTByCurency.DefaultView(ExportBanIndex)("MasterExchangeRate").ToString = "" Then
                            ExchlageRate = ExportDataDTByCurency.DefaultView(ExportBanIndex)("MasterExchangeRate")
                        End If
                        TransferAmount += (ExportDataDTByCurency.DefaultView(ExportBanIndex)("TransferAmount") * ExportDataDTByCurency.DefaultView(ExportBanIndex)("ExchangeRate") / ExchlageRate)
                        EmployeeCount += 1
                        Dim BankBranchName As Object = ExportDataDTByCurency.Rows(ExportBanIndex)("BankBranchName")
                        If Not GroupBranchList.Exists(Function(frame) frame = BankBranchName) Then
                            If String.IsNullOrEmpty(BranchArray) Then
                                BranchArray = ExportDataDTByCurency.Rows(ExportBanIndex)("BankBranchName")
                            Else
                                BranchArray = BranchArray + "," + ExportDataDTByCurency.Rows(ExportBanIndex)("BankBranchName")
                            End If
                            GroupBranchList.Add(BankBranchName)
                        End If
                    Next
                    ' Employee counts and converted amounts are added per currency. One bank can
                    ' therefore yield several detail rows, one for each currency that has
                    ' employees.
                    OverAllEmpCount += EmployeeCount
                    OverAllTransferAmount += TransferAmount
                    If EmployeeCount > 0 Then
                        ExportbankDetailsRow = New Extensions.Views.Payroll.Postcalculation.BankExport.Details
                        ExportbankDetailsRow.BankName = ExportBanks(BankIndex).BankName
                        ExportbankDetailsRow.BankBranches = BranchArray
                        ExportbankDetailsRow.FilePath = ReferenceFileName
                        ExportbankDetailsRow.TotalEmployeeCount = EmployeeCount
                        ExportbankDetailsRow.TotalTransferAmount = TransferAmount
                        ExportBankdetails.Add(ExportbankDetailsRow)
                    End If
                    TotalTransferAmount = 0
                    TransferAmount = 0
                    EmployeeCount = 0
                    ' Clearing the branch list lets the next currency start a fresh comma list,
                    ' since IsNullOrEmpty treats Nothing as empty.
                    BranchArray = Nothing
                Next
            End If
        Next
        ' May be empty when no bank had rows. ExportBankFile treats an empty overall result as
        ' nothing to export.
        Return ExportBankdetails

    End Function

End Class
End Namespace
