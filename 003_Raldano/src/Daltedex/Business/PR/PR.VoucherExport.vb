' Exports voucher data for a cluster, property and pay month as external interface files, one
' voucher type at a time. A parameterized SQL query on the cluster's own database first confirms
' that matching voucher rows exist, and throws if none do. For each voucher type, its setup
' decides the target path, and ST writes either one file or one file per distinct currency found
' in the voucher details. Each written file is uploaded by FTP when the setup names a site. The
' error-log helpers add entries to a voucher type's collection and query them back.
Imports System.Data.SqlClient
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports System.Data.Entity.Infrastructure
Imports System.Data.SqlClient.SqlException
Imports System.Data.Entity


Namespace Daltedex.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements Interfaces.PR.IPR


#Region "BO"



#Region "BO ExternalInterface"

    ''' <summary>
    ''' Returns a deferred query filtered on all four keys; nothing runs until the caller enumerates
    ''' it.
    ''' </summary>
    Private Function GetBOErrorLog(ClusterCode As String, PropertyCode As String, VoucherTypeCode As String, PayMonth As String) As IQueryable(Of BOErrorLog)
        Dim BOErrorLogPrst As New Persistence.DBContext.BOErrorLogPrst(DataContext)
        Dim BOErrorLogs = BOErrorLogPrst.GetAll().Where(Function(ErrorLog) ErrorLog.ClusterCode = ClusterCode AndAlso ErrorLog.PropertyCode = PropertyCode AndAlso ErrorLog.VouchType = VoucherTypeCode AndAlso ErrorLog.PayMonth = PayMonth)

        Return BOErrorLogs
    End Function



    ''' <summary>
    ''' ErrorRecordNumber is ByRef so the caller's counter advances across calls: starting at 0,
    ''' three calls give records 1, 2 and 3. The entry is only added to the voucher type's
    ''' collection; nothing is saved here.
    ''' </summary>
    Private Sub InsertBOErrorLog(ClusterCode As String, PropertyCOde As String, EmployeeNumber As String, VoucherTypeCode As String, PayMonth As String, ByRef ErrorRecordNumber As Integer, AMount As Decimal, Description As String, ByRef BOVoucher As BOVoucher)

        ' The suffix is added before GetVoucherRecordDescription, so that call receives the full
        ' text.
        Description = Description + " not mapped"
        Description = GetVoucherRecordDescription(Description)


        ErrorRecordNumber = ErrorRecordNumber + 1
        Dim BOErrorLog As New BOErrorLog() With {.ClusterCode = ClusterCode,
                                                                                     .PropertyCode = PropertyCOde,
                                                                                     .EmployeeNumber = EmployeeNumber,
                                                                                     .VouchType = VoucherTypeCode,
                                                                                     .ErrorAmount = AMount,
                                                                                     .PayMonth = PayMonth,
                                                                                     .RecordNumber = ErrorRecordNumber,
                                                                                     .ErrorDescription = Description}
        BOVoucher.BOVouchType.BOErrorLogs.Add(BOErrorLog)

    End Sub

    ''' <summary>
    ''' Export the BO External Interface File
    ''' </summary>
    ''' <param name="ClusterCode"></param>
    ''' <param name="PropertyCode"></param>
    ''' <param name="PayMonth"></param>
    ''' <param name="VoucherTypes">Empty for all</param>
    ''' <remarks></remarks>
    Public Sub ExportVoucherFile(ClusterCode As String, PropertyCode As String, PayMonth As String, VoucherTypes As String, AllCurrenciesOnOneFile As Boolean, ExportInLocalCurrency As Boolean, FilePath As String) Implements Interfaces.PR.IPR.ExportVoucherFile
        ' Null or empty means every voucher type set up for the cluster and property, joined into
        ' the same comma list a caller would pass, so the rest handles both cases alike.
        If String.IsNullOrEmpty(VoucherTypes) Then
            VoucherTypes = String.Join(",", GetST().GetBOVoucherTypeSetups(ClusterCode, PropertyCode).Select(Function(b) b.VoucherTypeCode))
        End If
        ' Entries are not trimmed, so "A, B" keeps the leading space in the second code.
        Dim RawVouchers = VoucherTypes.Split(",")

        ' Builds one placeholder per voucher type; with three types this gives
        ' "@Voucher0,@Voucher1,@Voucher2," before the trailing comma is cut off below. Split
        ' always returns at least one element, so the string is never empty.
        Dim VouchersList As String = ""
        For i As Integer = 0 To RawVouchers.Count - 1
            VouchersList = VouchersList + "@Voucher" + i.ToString + ","
        Next

        VouchersList = VouchersList.Substring(0, VouchersList.Length - 1)


        Dim ST As Interfaces.ST.IST = GetST()
        Dim CommndText As String = Nothing
        ' Only the table or view name comes from ST as text; every filter value is bound as a
        ' parameter.
        CommndText = CommndText + "Select * From " + ST.GetVoucherCommandText + " as a Where ClusterCode=@ClusterCode And  PropertyCode= @PropertyCode And PayMonth= @PayMonth And "

        CommndText = CommndText + "VoucherTypeCode in ( " + VouchersList + " ) "



        'data base schema
        Dim DataBaseSchema As DBSchema = ST.GetDataBaseSchema(ClusterCode)

        ' The connection comes from the cluster's schema settings, not from DataContext, so the
        ' check runs against that cluster's database.
        Dim conn As System.Data.SqlClient.SqlConnection = Extensions.SQL.SqlConnection.GetConnection(DataBaseSchema.ServerName, DataBaseSchema.DBName, DataBaseSchema.DBLoginName, DataBaseSchema.DBLoginPassword)
        Dim da As New SqlDataAdapter(CommndText, conn)
        ' Null arguments are sent as empty strings instead of DBNull.
        da.SelectCommand.Parameters.AddWithValue("@ClusterCode", If(ClusterCode, ""))
        da.SelectCommand.Parameters.AddWithValue("@PropertyCode", If(PropertyCode, ""))
        da.SelectCommand.Parameters.AddWithValue("@PayMonth", If(PayMonth, ""))
        ' Parameter names match the placeholders by index, so the order of RawVouchers must stay
        ' the same as in the loop above.
        For i As Integer = 0 To RawVouchers.Count - 1
            da.SelectCommand.Parameters.AddWithValue("@Voucher" + i.ToString, RawVouchers(i))
        Next

        Dim dt1 As New DataTable
        da.Fill(dt1)

        ' The query only serves as an existence check; its rows are not used afterwards.
        If dt1.DefaultView.Count = 0 Then
            Throw New Extensions.NoRecordToBeExportedException
        End If

        'List of voucherTypes to export
        Dim ListOfVouchers As List(Of String) = VoucherTypes.Split(",").ToList

        Dim BOVoucherTypeSetups As List(Of BOVoucherTypeSetup) = ST.GetBOVoucherTypeSetups(ClusterCode, PropertyCode).ToList
        ' When multi-currency is on, each per-currency file name gets the currency code added.
        Dim ExportInForeignCurrency As Boolean = ST.GetPayrollSetup(ClusterCode, PropertyCode).UseMutiCurrency
        Dim ExportCurrency As String = Nothing
        'Export the list of voucher types
        For V As Integer = 0 To ListOfVouchers.Count - 1
            Dim CurrentBOVoucherTypeSetups As BOVoucherTypeSetup
            ' Expects at most one setup per voucher code; SingleOrDefault throws if two setups
            ' share a code.
            CurrentBOVoucherTypeSetups = BOVoucherTypeSetups.Where(Function(b) b.VoucherTypeCode = ListOfVouchers(V)).SingleOrDefault
            'Get its ExternalInterface for the Property
            Dim InterfaceCode As String = CurrentBOVoucherTypeSetups.InterfaceCode
            'Get Currencies to be exported within a Voucher

            'STSN 1444:Changes done in order to handle multiple currencies in the same voucher
            Dim CurrenciesListToBeExported As List(Of String) = GetVoucherExportCurrencies(ClusterCode, PropertyCode, PayMonth, ListOfVouchers(V))
            ' The first voucher type is written with AddHeader False and later types with True;
            ' the effect of the flag is decided inside CreateBOVoucherExternalInterfaceFile.
            Dim AddHeader As Boolean

            If V = 0 Then
                AddHeader = False
            Else
                AddHeader = True
            End If

            ' Writes one file per voucher type with an empty currency, and Continue For skips the
            ' per-currency loop, so the currency list fetched above goes unused in this branch.
            If (AllCurrenciesOnOneFile) Then

                Dim ultimatelocalfilepath As String = FilePath + CurrentBOVoucherTypeSetups.ExternalInterface.FilePath

                ST.CreateBOVoucherExternalInterfaceFile(ClusterCode, PropertyCode, InterfaceCode, ultimatelocalfilepath, PayMonth, "", ListOfVouchers(V), ExportInLocalCurrency, AddHeader)


                'Upload the file on the FTP
                If CurrentBOVoucherTypeSetups.ExternalInterface.FTPSite <> "" Then
                    ' The remote name is the part of the configured path after its last backslash,
                    ' so "Out\Pay.txt" uploads as FTPSite + "/Pay.txt".
                    UploadFileFTP(CurrentBOVoucherTypeSetups.ExternalInterface.FTPSite + "/" + CurrentBOVoucherTypeSetups.ExternalInterface.FilePath.Substring(CurrentBOVoucherTypeSetups.ExternalInterface.FilePath.LastIndexOf("\") + 1), CurrentBOVoucherTypeSetups.ExternalInterface.UserName, CurrentBOVoucherTypeSetups.ExternalInterface.UserPassword, ultimatelocalfilepath)
                End If
                Continue For
            End If
            ' Writes one file per distinct currency in the voucher details; a type with no detail
            ' rows produces no file.
            For C As Integer = 0 To CurrenciesListToBeExported.Count - 1
                Dim FileName As String
                Dim LocalFilePath As String
                If ExportInForeignCurrency Then
                    ' Example: path "Out\Pay.txt" with "EUR" gives folder "Out\" and rebuilt name
                    ' "Out\Pay.txt". The dot comes after the backslash, so the result is
                    ' "Out\PayEUR.txt". Without an extension, "Out\Pay" becomes "Out\PayEUR.txt"
                    ' through the else branch.
                    Dim FilePayFolder As String = CurrentBOVoucherTypeSetups.ExternalInterface.FilePath.Substring(0, CurrentBOVoucherTypeSetups.ExternalInterface.FilePath.LastIndexOf("\") + 1)
                    FileName = FilePayFolder + CurrentBOVoucherTypeSetups.ExternalInterface.FilePath.Substring(CurrentBOVoucherTypeSetups.ExternalInterface.FilePath.LastIndexOf("\") + 1)
                    Dim DotIndex As Integer = FileName.LastIndexOf(".")
                    If DotIndex > FileName.LastIndexOf("\") Then
                        FileName = FileName.Substring(0, DotIndex) + CurrenciesListToBeExported(C) + FileName.Substring(DotIndex)
                    Else
                        FileName = FileName + CurrenciesListToBeExported(C) + ".txt"
                    End If
                    LocalFilePath = FileName
                Else
                    ' Without multi-currency, every currency of the type is written to this same
                    ' path.
                    LocalFilePath = CurrentBOVoucherTypeSetups.ExternalInterface.FilePath
                End If

                ExportCurrency = CurrenciesListToBeExported(C)
                ' Plain concatenation, so FilePath must end with its own separator, for example
                ' "C:\Exp\" + "Out\PayEUR.txt".
                LocalFilePath = FilePath + LocalFilePath
                GetST.CreateBOVoucherExternalInterfaceFile(ClusterCode, PropertyCode, InterfaceCode, LocalFilePath, PayMonth, ExportCurrency, ListOfVouchers(V), ExportInLocalCurrency, AddHeader)


                'Upload the file on the FTP
                If CurrentBOVoucherTypeSetups.ExternalInterface.FTPSite <> "" Then
                    ' The remote name comes from the final local path, so any currency suffix
                    ' carries through to the FTP file.
                    UploadFileFTP(CurrentBOVoucherTypeSetups.ExternalInterface.FTPSite + "/" + LocalFilePath.Substring(LocalFilePath.LastIndexOf("\") + 1), CurrentBOVoucherTypeSetups.ExternalInterface.UserName, CurrentBOVoucherTypeSetups.ExternalInterface.UserPassword, LocalFilePath)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns the distinct currency codes in the voucher details for one voucher type; the query
    ''' sets no order.
    ''' </summary>
    Private Function GetVoucherExportCurrencies(ClusterCode As String, PropertyCode As String, PayMonth As String, VoucherType As String) As List(Of String)
        Dim BOVoucherDetailsPrst As New Persistence.DBContext.BOVoucherDetailsPrst(DataContext)
        Dim CurrenciesListToBeExported As IQueryable(Of String) = (From D In BOVoucherDetailsPrst.GetAll()
                                                                Where D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode AndAlso D.PayMonth = PayMonth AndAlso D.VoucherTypeCode = VoucherType
                                                                Select D.CurrencyCode).Distinct
        Return CurrenciesListToBeExported.ToList
    End Function

#End Region


#End Region

End Class
End Namespace
