' Supports bank-transfer export for payroll. It finds which currencies and external bank
' interfaces a pay month's transfers use, stops the export when employees on interface-linked
' banks have no account number, and writes one interface file per currency, optionally uploading
' each over FTP. Queries run as raw parameterised SQL on a SqlConnection passed in by the caller,
' while interface definitions come from ExternalInterfacePrst over DataContext.
' AddInListParameters turns a comma-separated bank list into one SQL parameter per item, and this
' must happen before the query text that embeds those names is built. The region ends with helpers
' that list employees and payroll months for prepayment calculation.
Imports System
Imports Raldano.Bayan
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence.DBContext
Imports System.Linq
Imports System.IO
Imports System.IO.File
Imports System.Data
Imports System.Data.Entity
Imports System.Reflection.Assembly
Imports System.Data.SqlClient
Imports Raldano.Core
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Enums
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports System.Net

Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Bank Transfers Methods"

        Private Function GetExternalEnterfaceDataTableByCurrencyCode(ByVal Clustercode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal TheBanks As String, ByVal BankBranchCode As String, ByVal InterfaceCode As String, ByVal SQLConnection As SqlClient.SqlConnection) As DataTable
            Dim theCmd As String = ""
            ' The adapter is created with empty text because the bank parameters must be added to
            ' its SelectCommand before the text that names them exists; the text is assigned once
            ' it is fully built.
            Dim da As New SqlClient.SqlDataAdapter(theCmd, SQLConnection)
            ' The returned name list is spliced in three times, and each occurrence refers to the
            ' same parameters. If TheBanks holds no items the list is "NULL", so BankCode IN
            ' (NULL) matches nothing and the table comes back empty.
            Dim BankParams As String = AddInListParameters(da.SelectCommand, "@TheBanks", TheBanks)
            theCmd = " Select * FROM " + GetST.GetBankExternalInterface + " a "
            theCmd += " where ClusterCode=@ClusterCode And  PropertyCode = @PropertyCode and PayMonth = @PayMonth and case when @CurrencyCode <> '' then CurrencyCode  else PropertyCode end = case when @CurrencyCode <> '' then @CurrencyCode else @PropertyCode end and BankCode in (" + BankParams + ")"
            ' AND binds tighter than OR here. A branch qualifies when its own InterfaceCode
            ' matches, or when it has none and its bank's InterfaceCode matches, so a branch-level
            ' interface overrides the bank's.
            theCmd += " and BankBranchCode in (select BankBranchCode from BankBranches b inner join Banks c on b.BankCode = c.BankCode where b.BankCode in ( " + BankParams + ") and b.InterfaceCode=@InterfaceCode or b.BankCode in (" + BankParams + ") and c.InterfaceCode = @InterfaceCode and b.InterfaceCode is null) "
            theCmd += " and case when @BankBranchCode <> '' then BankBranchCode else PropertyCode end = case when @BankBranchCode <> '' then @BankBranchCode else @PropertyCode end"
            da.SelectCommand.CommandText = theCmd
            da.SelectCommand.Parameters.AddWithValue("@ClusterCode", If(Clustercode, ""))
            da.SelectCommand.Parameters.AddWithValue("@PropertyCode", If(PropertyCode, ""))
            da.SelectCommand.Parameters.AddWithValue("@PayMonth", If(PayMonth, ""))
            da.SelectCommand.Parameters.AddWithValue("@CurrencyCode", If(CurrencyCode, ""))
            da.SelectCommand.Parameters.AddWithValue("@InterfaceCode", If(InterfaceCode, ""))
            da.SelectCommand.Parameters.AddWithValue("@BankBranchCode", If(BankBranchCode, ""))
            Dim dt As New DataTable()
            da.Fill(dt)
            Return dt
        End Function

        Private Shared Function AddInListParameters(ByVal Command As SqlClient.SqlCommand, ByVal Prefix As String, ByVal ListText As String) As String
            Dim values As New List(Of String)
            Dim current As New System.Text.StringBuilder()
            Dim inQuotes As Boolean = False
            Dim hasValue As Boolean = False
            Dim text As String = If(ListText, "")
            Dim pos As Integer = 0
            While pos < text.Length
                Dim c As Char = text(pos)
                If inQuotes Then
                    If c = "'"c Then
                        ' A doubled quote inside a quoted item is an escaped quote: one quote is
                        ' kept and the second is skipped.
                        If pos + 1 < text.Length AndAlso text(pos + 1) = "'"c Then
                            current.Append("'"c)
                            pos += 1
                        Else
                            inQuotes = False
                        End If
                    Else
                        current.Append(c)
                    End If
                ElseIf c = "'"c Then
                    inQuotes = True
                    ' Set on the opening quote so that an empty quoted item still produces a
                    ' value.
                    hasValue = True
                ElseIf c = ","c Then
                    ' An item is added only when something was seen since the last comma, so ",,"
                    ' or a trailing comma adds nothing.
                    If hasValue Then values.Add(current.ToString())
                    current.Clear()
                    hasValue = False
                ElseIf Not Char.IsWhiteSpace(c) Then
                    current.Append(c)
                    hasValue = True
                End If
                pos += 1
            End While
            ' Adds the last item, which has no trailing comma.
            If hasValue Then values.Add(current.ToString())
            ' "NULL" keeps the caller's IN (...) syntactically valid when the list is empty.
            If values.Count = 0 Then Return "NULL"
            Dim names As New List(Of String)
            For idx = 0 To values.Count - 1
                Dim name As String = Prefix & idx.ToString()
                Command.Parameters.AddWithValue(name, values(idx))
                names.Add(name)
            Next
            Return String.Join(",", names)
        End Function

        ''' <summary>
        ''' Sends the whole file at FilePath, read into memory at once, to the FTP URI in FTPServer
        ''' using the given credentials. The result of WebRequest.Create is assigned to
        ''' FtpWebRequest by implicit conversion, so a URI that is not FTP fails at that assignment.
        ''' </summary>
        Public Sub UploadFileFTP(ByVal FTPServer As String, ByVal UserName As String, ByVal UserPassword As String, ByVal FilePath As String)
            Dim request As FtpWebRequest = WebRequest.Create(FTPServer)
            request.Credentials = New Net.NetworkCredential(UserName, UserPassword)
            request.Method = WebRequestMethods.Ftp.UploadFile

            'Load the file
            Dim buffer As Byte() = System.IO.File.ReadAllBytes(FilePath)

            'Upload file
            Using ftpstream As System.IO.Stream = request.GetRequestStream()
                ' If the write fails, the request is aborted and the exception is then rethrown
                ' unchanged to the caller.
                Try
                    ftpstream.Write(buffer, 0, buffer.Length)
                Catch
                    request.Abort()
                    Throw
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' For each currency row, works out the target path from the interface's FilePath and has
        ''' GetST.CreateBankExternalInterfaceFile produce the file for that currency, bank list and
        ''' branch. It then uploads the file when the interface has an FTP site. FolderPath is
        ''' joined by plain concatenation, so it must end with a separator unless the interface path
        ''' starts with one.
        ''' </summary>
        Private Sub CreateExternalInterfaceFiles(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal ExternalInterface As ExternalInterface, ByVal Currencies As DataRowCollection, ByVal UseMultiCurrency As Boolean, ByVal ReferenceNumber As String, ByVal BanksString As String, ByVal BankBranchCode As String, ByVal FolderPath As String)
            Dim CurrencyCode As String
            Dim FilePath As String
            For i = 0 To Currencies.Count - 1
                Dim fileName As String = ""
                If UseMultiCurrency Then
                    ' With multi-currency, the currency code is inserted before the extension of
                    ' the file-name part. Example: "Out\pay.txt" with currency USD becomes
                    ' "Out\payUSD.txt", and "Out\pay" with no extension becomes "Out\payUSD.txt".
                    ' Only the text before the first dot and the text between the first and second
                    ' dots are kept.
                    Dim FilePrev As String = ExternalInterface.FilePath.Substring(0, ExternalInterface.FilePath.LastIndexOf("\") + 1)
                    fileName = ExternalInterface.FilePath.Substring(ExternalInterface.FilePath.LastIndexOf("\") + 1)
                    Dim fileSplitted As String() = fileName.Split("."c)
                    If (fileSplitted.Length > 1) Then
                        fileName = FilePrev + fileSplitted(0) & Currencies(i)("CurrencyCode") & "." & fileSplitted(1)
                    Else
                        fileName = FilePrev + fileSplitted(0) & Currencies(i)("CurrencyCode") & ".txt"
                    End If
                    FilePath = fileName
                Else
                    ' Without multi-currency, each currency row uses the interface's path
                    ' unchanged.
                    FilePath = ExternalInterface.FilePath
                End If
                ' fileName is the bare name after the last backslash and names the remote file,
                ' while FilePath becomes the local path under FolderPath.
                fileName = FilePath.Substring(FilePath.LastIndexOf("\") + 1)
                FilePath = FolderPath + FilePath
                CurrencyCode = Currencies(i)("CurrencyCode")
                GetST.CreateBankExternalInterfaceFile(ClusterCode, PropertyCode, ExternalInterface.InterfaceCode, FilePath, PayMonth, CurrencyCode, BanksString, BankBranchCode, ReferenceNumber)

                ' VB string comparison treats Nothing as empty, so a null FTPSite also skips the
                ' upload.
                If ExternalInterface.FTPSite <> "" Then
                    UploadFileFTP(ExternalInterface.FTPSite + "/" + fileName, ExternalInterface.UserName, ExternalInterface.UserPassword, FilePath)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Returns the distinct MonthlyPayroll currency codes of employees with bank transfers in
        ''' the pay month whose branch interface, or else their bank's, equals InterfaceCode. The
        ''' branch filter applies when NTN(BankBranchCode) is not Nothing. Otherwise a non-null
        ''' BankCode filters by bank, and failing that all transfers for the interface are used.
        ''' Both codes are always sent as parameters, empty when null, even when the chosen text
        ''' does not use them.
        ''' </summary>
        Private Function GetBankExportCurrencies(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal BankCode As String, ByVal BankBranchCode As String, ByVal InterfaceCode As String, ByVal SQLConnection As SqlClient.SqlConnection) As DataRowCollection
            Dim thesqlcommand As SqlCommand = New SqlCommand
            If Not NTN(BankBranchCode) Is Nothing Then
                With thesqlcommand
                    .CommandText = "SELECT DISTINCT MP.CurrencyCode"
                    .CommandText += " FROM         MonthlyPayrollBankTransfers AS MB LEFT OUTER JOIN"
                    .CommandText += " BankBranches AS B ON  MB.BankBranchCode = B.BankBranchCode LEFT OUTER JOIN"
                    .CommandText += " Banks AS x ON B.BankCode = x.BankCode left join"
                    .CommandText += " Employees AS E ON MB.PropertyCode = E.PropertyCode AND MB.EmployeeNumber = E.EmployeeNumber INNER JOIN"
                    .CommandText += " MonthlyPayroll AS MP ON MB.PropertyCode = MP.PropertyCode AND MB.EmployeeNumber = MP.EmployeeNumber AND MB.PayMonth = MP.PayMonth"
                    .CommandText += " WHERE   (MB.ClusterCode = @ClusterCode) AND  (MB.PropertyCode = @PropertyCode) AND (MB.PayMonth = @PayMonth) and  (isnull(B.InterfaceCode,x.InterfaceCode) =  @InterfaceCode ) and MB.BankBranchCode =@BankBranchCode"
                End With
            ElseIf Not BankCode Is Nothing Then
                With thesqlcommand
                    .CommandText = "SELECT DISTINCT MP.CurrencyCode"
                    .CommandText += " FROM         MonthlyPayrollBankTransfers AS MB LEFT OUTER JOIN"
                    .CommandText += " BankBranches AS B ON MB.BankBranchCode = B.BankBranchCode LEFT OUTER JOIN"
                    .CommandText += " Banks AS x ON B.BankCode = x.BankCode left join"
                    .CommandText += " Employees AS E ON MB.PropertyCode = E.PropertyCode AND MB.EmployeeNumber = E.EmployeeNumber INNER JOIN"
                    .CommandText += " MonthlyPayroll AS MP ON MB.PropertyCode = MP.PropertyCode AND MB.EmployeeNumber = MP.EmployeeNumber AND MB.PayMonth = MP.PayMonth"
                    ' Filtering on B.BankCode, which comes from a left join, leaves out transfers
                    ' whose branch code has no BankBranches row.
                    .CommandText += " WHERE    (MB.ClusterCode = @ClusterCode) AND (MB.PropertyCode = @PropertyCode) AND (MB.PayMonth = @PayMonth) and  (isnull(B.InterfaceCode,x.InterfaceCode) =  @InterfaceCode ) and B.BankCode =@BankCode"
                End With
            Else
                With thesqlcommand
                    .CommandText = "SELECT DISTINCT MP.CurrencyCode"
                    .CommandText += " FROM         MonthlyPayrollBankTransfers AS MB LEFT OUTER JOIN"
                    .CommandText += " BankBranches AS B ON MB.BankBranchCode = B.BankBranchCode LEFT OUTER JOIN"
                    .CommandText += " Banks AS x ON B.BankCode = x.BankCode left join"
                    .CommandText += " Employees AS E ON MB.PropertyCode = E.PropertyCode AND MB.EmployeeNumber = E.EmployeeNumber INNER JOIN"
                    .CommandText += " MonthlyPayroll AS MP ON MB.PropertyCode = MP.PropertyCode AND MB.EmployeeNumber = MP.EmployeeNumber AND MB.PayMonth = MP.PayMonth"
                    .CommandText += " WHERE   (MB.ClusterCode = @ClusterCode) AND   (MB.PropertyCode = @PropertyCode) AND (MB.PayMonth = @PayMonth) and  (isnull(B.InterfaceCode,x.InterfaceCode) =  @InterfaceCode )"
                End With
            End If
            thesqlcommand.Connection = SQLConnection
            thesqlcommand.Parameters.AddWithValue("@ClusterCode", If(ClusterCode, ""))
            thesqlcommand.Parameters.AddWithValue("@PropertyCode", If(PropertyCode, ""))
            thesqlcommand.Parameters.AddWithValue("@PayMonth", If(PayMonth, ""))
            thesqlcommand.Parameters.AddWithValue("@InterfaceCode", If(InterfaceCode, ""))
            thesqlcommand.Parameters.AddWithValue("@BankCode", If(BankCode, ""))
            thesqlcommand.Parameters.AddWithValue("@BankBranchCode", If(BankBranchCode, ""))
            Dim da As New SqlClient.SqlDataAdapter(thesqlcommand)
            Dim dt As New DataTable()
            da.Fill(dt)

            ' The Rows of the filled table are returned, and their only column is CurrencyCode,
            ' the field CreateExternalInterfaceFiles reads from each row.
            GetBankExportCurrencies = dt.DefaultView.Table.Rows
        End Function

        ''' <summary>
        ''' Keeps only the property's interfaces that have at least one bank or bank branch
        ''' attached; the query is deferred and runs when it is enumerated.
        ''' </summary>
        Private Function GetAllInterfacesForBankExporting(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of ExternalInterface)
            Dim ExternalInterfacePrst As New ExternalInterfacePrst(DataContext)
            Return (From EI In GetExternalInterfaces(ClusterCode, PropertyCode) Where EI.Banks.Count <> 0 OrElse EI.BankBranches.Count <> 0)
        End Function

        ''' <summary>
        ''' Filters ExternalInterfacePrst.GetAll to one cluster and property, returning a deferred
        ''' query that callers can narrow further before it runs.
        ''' </summary>
        Private Function GetExternalInterfaces(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of ExternalInterface)
            Dim ExternalInterfacePrst As New ExternalInterfacePrst(DataContext)
            Return (From EI In ExternalInterfacePrst.GetAll Where EI.ClusterCode = ClusterCode AndAlso EI.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Throws EmployeeWithoutAccountNumberException when any row of the bank external interface
        ''' source for the pay month has a null or blank BankAccountNumber and belongs to a bank
        ''' linked to an interface, either directly or through any of its branches. An empty
        ''' BankCode or BankBranchCode disables that filter through the CASE comparison with
        ''' PropertyCode. When EmployeesList is supplied, each offending employee is added to it
        ''' before the exception is thrown, so the caller can report their names.
        ''' </summary>
        Private Sub CheckAccountNumbers(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal BankCode As String, ByVal BankBranchCode As String, ByVal SQLConnection As SqlClient.SqlConnection, Optional ByRef EmployeesList As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) = Nothing)
            Dim theCmd As New SqlClient.SqlCommand()
            With theCmd
                .CommandText += " Select * FROM " + GetST.GetBankExternalInterface + " as  a where ClusterCode = @ClusterCode and PropertyCode = @PropertyCode and PayMonth = @PayMonth "
                .CommandText += " AND (CASE WHEN @BankBranchCode = '' THEN PropertyCode ELSE BankBranchCode END = CASE WHEN @BankBranchCode = '' THEN @PropertyCode ELSE @BankBranchCode "
                .CommandText += " END) AND (CASE WHEN @BankCode = '' THEN PropertyCode ELSE BankCode END = CASE WHEN @BankCode = '' THEN @PropertyCode ELSE @BankCode END) "

                .CommandText += " AND (RTRIM(LTRIM(ISNULL(BankAccountNumber, ''))) = '') and (BankCode in (select BankCode from Banks where InterfaceCode is not null) or   (SELECT     COUNT(BankBranchCode)  FROM BankBranches WHERE  (BankCode = a.BankCode) AND (InterfaceCode IS NOT NULL)) <> 0)"
            End With
            theCmd.Connection = SQLConnection
            theCmd.Parameters.AddWithValue("@ClusterCode", If(ClusterCode, ""))
            theCmd.Parameters.AddWithValue("@PropertyCode", If(PropertyCode, ""))
            theCmd.Parameters.AddWithValue("@PayMonth", If(PayMonth, ""))
            theCmd.Parameters.AddWithValue("@BankCode", If(BankCode, ""))
            theCmd.Parameters.AddWithValue("@BankBranchCode", If(BankBranchCode, ""))
            Dim da As New SqlClient.SqlDataAdapter(theCmd)
            Dim dt As New DataTable()
            da.Fill(dt)

            Dim PyrSetup As Entities.PayrollSetup = GetST.GetPayrollSetup(ClusterCode, PropertyCode)
            ' Rows on the payroll setup's termination branch are not counted; when no termination
            ' branch is set, every returned row counts.
            Dim terminated As String = PyrSetup.TerminationBankBranchCode
            Dim FaultedRecords As Integer = 0
            For i = 0 To dt.DefaultView.Count - 1
                If Not terminated Is Nothing Then
                    If dt.DefaultView(i)("BankBranchCode") = terminated Then
                        Continue For
                    End If
                End If
                ' Example: three blank-account rows, one of them on the termination branch, give a
                ' count of 2 and two list entries, and then the exception is thrown.
                FaultedRecords = FaultedRecords + 1

                If Not EmployeesList Is Nothing Then
                    ' Names come from the employee record, with one GetHR.GetEmployee call for
                    ' each offending row.
                    Dim RawEmp As Entities.Employee = GetHR.GetEmployee(ClusterCode, PropertyCode, dt.DefaultView(i)("EmployeeNumber"))
                    Dim EmpObj As New Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails With {.ClusterCode = ClusterCode,
                         .PropertyCode = PropertyCode, .EmployeeNumber = dt.DefaultView(i)("EmployeeNumber"), .EmployeeShortName = RawEmp.EmployeeShortName, .EmployeeShortNameAlternate = RawEmp.EmployeeShortNameAlternate,
                         .EmployeeStandardName = RawEmp.EmployeeStandardName, .EmployeeStandardNameAlternate = RawEmp.EmployeeStandardNameAlternate,
                          .EmployeeFullName = RawEmp.EmployeeFullName, .EmployeeFullNameAlternate = RawEmp.EmployeeFullNameAlternate}
                    EmployeesList.Add(EmpObj)
                End If
            Next

            ' The throw comes after the loop so that EmployeesList is complete when the caller
            ' catches the exception.
            If FaultedRecords > 0 Then
                Throw New Entities.Extensions.EmployeeWithoutAccountNumberException
            End If
        End Sub

        ''' <summary>
        ''' Looks up one interface by cluster, property and code; SingleOrDefault gives Nothing when
        ''' none matches and throws if more than one does.
        ''' </summary>
        Private Function GetExternalInterFace(ByVal Clustercode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String) As ExternalInterface
            Dim ExternalinterfacePrst As New ExternalInterfacePrst(DataContext)
            Return (From bank In ExternalinterfacePrst.GetAll Where bank.ClusterCode = Clustercode AndAlso bank.PropertyCode = PropertyCode AndAlso bank.InterfaceCode = InterfaceCode).SingleOrDefault
        End Function

        ''' <summary>
        ''' Returns the same employee list used for vacations for this user, delegating to
        ''' GetHR.GetEmployeesForVacations.
        ''' </summary>
        Public Function GetEmployeesForPrepayments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As System.Collections.Generic.List(Of Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IPR.GetEmployeesForPrepayments
            Return GetHR.GetEmployeesForVacations(ClusterCode, PropertyCode, UserID)
        End Function

        ''' <summary>
        ''' Returns the current payroll month followed by each later month up to the one holding the
        ''' prepayment's vacation end date. Each later month is built by GetFakePayrollMonth using
        ''' the main setup's cutoff day and month-days mode.
        ''' </summary>
        Public Function GetPayrollMonthsForPrepaymentCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer) As System.Collections.Generic.List(Of PayrollMonth) Implements IPR.GetPayrollMonthsForPrepaymentCalculation
            Dim TheSetup As MainSetup = GetST.GetMainSetup(ClusterCode, PropertyCode)
            Dim VacationEndDate As Date = GetEmployeePrepayment(ClusterCode, PropertyCode, PrepaymentID).VacationEndDate
            Dim FakePyrollMonth As PayrollMonth = GetFakePayrollMonth(ClusterCode, PropertyCode, VacationEndDate, TheSetup.MonthCutOffDay, False, TheSetup.MonthDaysModeCode)
            Dim CurrentPyrollMonth As PayrollMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            Dim PayMonths As New List(Of PayrollMonth)
            ' The current month always comes first; if the vacation ends before the current month
            ' starts, it is the only entry.
            PayMonths.Add(CurrentPyrollMonth)
            Dim DateIncrement As Date = CurrentPyrollMonth.StartDate
            ' Each pass steps the start date by one month and stops once it reaches the start of
            ' the vacation month. Example: if the vacation end falls in the period starting two
            ' months after the current one, the loop runs twice and three months are returned.
            While DateIncrement < FakePyrollMonth.StartDate
                DateIncrement = DateAdd(DateInterval.Month, 1, DateIncrement)
                Dim pyrmnth As PayrollMonth = GetFakePayrollMonth(ClusterCode, PropertyCode, DateIncrement, TheSetup.MonthCutOffDay, False, TheSetup.MonthDaysModeCode)
                PayMonths.Add(pyrmnth)
            End While
            Return PayMonths
        End Function

#End Region

    End Class

End Namespace
