Imports System.Data.SqlClient
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Views.Setup.BackOffice.Mapping
Imports Raldano.Daltedex.Interfaces.ST

Namespace Daltedex.Business.ST

    Partial Public Class ST

#Region "Back Office"

        ''' <summary>
        ''' This returns a deferred, unordered query. Both codes must match exactly.
        ''' </summary>
        Public Function GetBOVoucherTypeSetups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOVoucherTypeSetup) Implements IST.GetBOVoucherTypeSetups
            Return Records(Of BOVoucherTypeSetup)().Where(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Sorting by RuleNumber hands callers the rules in rule order. The query still runs only
        ''' when it is enumerated.
        ''' </summary>
        Public Function GetBOAllowanceMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOAllowanceMapping) Implements IST.GetBOAllowanceMappings
            Return Records(Of BOAllowanceMapping)().Where(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode).OrderBy(Function(M) M.RuleNumber)
        End Function

        ''' <summary>
        ''' Same shape as GetBOAllowanceMappings: filtered to the property, sorted by RuleNumber,
        ''' and deferred.
        ''' </summary>
        Public Function GetBODeductionMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BODeductionMapping) Implements IST.GetBODeductionMappings
            Return Records(Of BODeductionMapping)().Where(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode).OrderBy(Function(M) M.RuleNumber)
        End Function

        ''' <summary>
        ''' One TCode per T-code of the property's back-office setup, with its source, valued from
        ''' the given XML (&lt;TValues&gt;&lt;TCode Name="..."&gt;value&lt;/TCode&gt;...&lt;/TValues&gt;).
        ''' A T-code the XML does not hold gets Nothing.
        ''' </summary>
        Public Function GetTCodesFromXML(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TValuesXML As String) As List(Of TCode) Implements IST.GetTCodesFromXML
            ' Values maps each T-code name to its text. When a name repeats, the first element
            ' wins because later ones are skipped. Empty or whitespace XML leaves the map empty,
            ' so every T-code gets Nothing. Malformed XML makes XElement.Parse throw.
            Dim Values As New Dictionary(Of String, String)
            If Not String.IsNullOrWhiteSpace(TValuesXML) Then
                ' Only direct children named TCode are read. The root element's own name is not
                ' checked.
                For Each Element As XElement In XElement.Parse(TValuesXML).Elements("TCode")
                    ' CStr on a missing attribute gives Nothing, so elements without a Name
                    ' attribute are ignored.
                    Dim Name As String = CStr(Element.Attribute("Name"))
                    If Name IsNot Nothing AndAlso Not Values.ContainsKey(Name) Then Values.Add(Name, Element.Value)
                Next
            End If
            ' Sources are filtered by cluster only and loaded once, then searched in memory for
            ' each setup row.
            Dim Sources As List(Of BOTCodeSource) = Records(Of BOTCodeSource)().Where(Function(S) S.ClusterCode = ClusterCode).ToList
            Dim TCodes As New List(Of TCode)
            ' The result has exactly one entry per setup row of the property, in TCode order.
            ' Names in the XML that have no setup row are dropped.
            For Each Setup As BOTCodeSetup In Records(Of BOTCodeSetup)().Where(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode).OrderBy(Function(S) S.TCode).ToList
                ' A setup row without TCodeSourceID, or with an ID that matches no source, leaves
                ' both source names Nothing.
                Dim Source As BOTCodeSource = Sources.FirstOrDefault(Function(S) Setup.TCodeSourceID.HasValue AndAlso S.TCodeSourceID = Setup.TCodeSourceID.Value)
                Dim Value As String = Nothing
                ' TryGetValue leaves Value as Nothing when the name is absent. For example, with
                ' the XML <TValues><TCode Name="T1">5</TCode></TValues> and setups T1 and T2, T1
                ' gets "5" and T2 gets Nothing.
                Values.TryGetValue(Setup.TCode, Value)
                TCodes.Add(New TCode With {.TCodeName = Setup.TCode,
                                           .TCodeValue = Value,
                                           .TCodeSourceID = Setup.TCodeSourceID,
                                           .TCodeSourceName = If(Source Is Nothing, Nothing, Source.TCodeSourceName),
                                           .TCodeSourceNameALternate = If(Source Is Nothing, Nothing, Source.TCodeSourceNameAlternate)})
            Next
            Return TCodes
        End Function

        ''' <summary>
        ''' The XML form of the T-code values that GetTCodesFromXML reads.
        ''' </summary>
        Public Function GetXMLFromTCodes(ByVal ClusterCode As String, ByVal TCodeValues As List(Of TCode)) As String Implements IST.GetXMLFromTCodes
            Dim Root As New XElement("TValues")
            ' A Nothing list is treated as empty, giving a TValues element with no children.
            For Each Code As TCode In If(TCodeValues, New List(Of TCode))
                ' A Nothing name or value is written as empty text. Read back by GetTCodesFromXML,
                ' an empty element yields "", so a Nothing value comes back as "", not Nothing.
                Root.Add(New XElement("TCode", New XAttribute("Name", If(Code.TCodeName, String.Empty)), If(Code.TCodeValue, String.Empty)))
            Next
            ' DisableFormatting writes the XML on one line, without indentation or line breaks.
            Return Root.ToString(SaveOptions.DisableFormatting)
        End Function

#End Region

#Region "External Interfaces"

        ''' <summary>
        ''' The source of the bank transfer export, to be read as "Select * From {it} as a": the
        ''' month's bank transfers with the bank of their branch and the currency of their payroll.
        ''' </summary>
        Public Function GetBankExternalInterface() As String Implements IST.GetBankExternalInterface
            ' The inner joins drop any transfer that has no matching branch row or payroll row.
            ' The parentheses let callers use the text as a derived table, as
            ' CreateBankExternalInterfaceFile does.
            Return "(Select T.ClusterCode, T.PropertyCode, T.PayMonth, T.EmployeeNumber, T.TransferID, T.BankBranchCode, T.BankAccountNumber, T.TransferAmount, T.BeneficiaryName, T.SwiftCode, T.IBAN, B.BankCode, P.CurrencyCode" &
                   " From MonthlyPayrollBankTransfers T" &
                   " Inner Join BankBranches B On B.ClusterCode = T.ClusterCode And B.PropertyCode = T.PropertyCode And B.BankBranchCode = T.BankBranchCode" &
                   " Inner Join MonthlyPayroll P On P.ClusterCode = T.ClusterCode And P.PropertyCode = T.PropertyCode And P.PayMonth = T.PayMonth And P.EmployeeNumber = T.EmployeeNumber)"
        End Function

        ''' <summary>
        ''' The source of the back-office voucher export, to be read as "Select * From {it} as a".
        ''' </summary>
        Public Function GetVoucherCommandText() As String Implements IST.GetVoucherCommandText
            ' A bare table or view name, used in the same "Select * From ... as a" wrapper as the
            ' bank source.
            Return "BOVoucherDetails"
        End Function

        ''' <summary>
        ''' Writes the bank transfer file of the interface: the month's transfers of the given banks
        ''' (a list of quoted codes, 'A1','B2'), of the branch and of the currency when these are not
        ''' empty.
        ''' </summary>
        Public Sub CreateBankExternalInterfaceFile(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal FileName As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal Banks As String, ByVal BankBranchCode As String, ByVal ReferenceNumber As String) Implements IST.CreateBankExternalInterfaceFile
            ' The command has no connection yet; ReadExternalInterfaceRows attaches one.
            Dim Command As New SqlCommand
            ' A parameter holding '' turns its filter off. Nothing arguments are sent as "" below,
            ' so a Nothing branch or currency also matches every row.
            Dim CommandText As String = "Select * From " & GetBankExternalInterface() & " as a Where ClusterCode = @ClusterCode And PropertyCode = @PropertyCode And PayMonth = @PayMonth" &
                                        " And (@BankBranchCode = '' Or BankBranchCode = @BankBranchCode) And (@CurrencyCode = '' Or CurrencyCode = @CurrencyCode)"
            ' Banks is split on commas, and each piece is trimmed of spaces and then single
            ' quotes. For example, " 'A1', 'B2' ,''" gives A1 and B2, and empty pieces are
            ' dropped.
            Dim BankCodes As List(Of String) = (From B In If(Banks, String.Empty).Split(","c) Let Code = B.Trim.Trim("'"c) Where Code <> String.Empty Select Code).ToList
            If BankCodes.Count > 0 Then
                ' Each code gets its own parameter, @Bank0, @Bank1 and so on, so codes travel as
                ' values, not SQL text. With no codes there is no bank filter at all.
                CommandText &= " And BankCode In (" & String.Join(",", BankCodes.Select(Function(B, I) "@Bank" & I.ToString)) & ")"
                For I As Integer = 0 To BankCodes.Count - 1
                    Command.Parameters.AddWithValue("@Bank" & I.ToString, BankCodes(I))
                Next
            End If
            ' Order By must come after every appended condition, which is why it is added last.
            CommandText &= " Order By EmployeeNumber, TransferID"
            Command.CommandText = CommandText
            Command.Parameters.AddWithValue("@ClusterCode", If(ClusterCode, ""))
            Command.Parameters.AddWithValue("@PropertyCode", If(PropertyCode, ""))
            Command.Parameters.AddWithValue("@PayMonth", If(PayMonth, ""))
            Command.Parameters.AddWithValue("@BankBranchCode", If(BankBranchCode, ""))
            Command.Parameters.AddWithValue("@CurrencyCode", If(CurrencyCode, ""))
            ' The rows are read in full before the file is written, so the summary values below
            ' are computed from exactly the rows that are exported.
            Dim Rows As DataTable = ReadExternalInterfaceRows(ClusterCode, Command)
            ' Summary values can be named by header and footer fields. TotalAmount counts DBNull
            ' as 0. For example, amounts 100.50, DBNull and 49.50 give RecordCount 3 and
            ' TotalAmount 150.
            Dim Values As New Dictionary(Of String, Object) From {{"ReferenceNumber", ReferenceNumber}, {"PayMonth", PayMonth}, {"CurrencyCode", CurrencyCode}, {"RecordCount", Rows.Rows.Count},
                                                                 {"TotalAmount", Rows.Rows.Cast(Of DataRow)().Sum(Function(R) If(IsDBNull(R("TransferAmount")), 0D, CDec(R("TransferAmount"))))}}
            ' The bank file is always written fresh: Append is False, so any existing file is
            ' replaced.
            WriteExternalInterfaceFile(ClusterCode, PropertyCode, InterfaceCode, FileName, Rows, Values, False)
        End Sub

        ''' <summary>
        ''' Writes the voucher file of the interface: the details of the month's voucher of the
        ''' given type, of the currency when it is not empty. With ExportInLocalCurrency the amounts
        ''' are converted at the month's rate of their currency. Append adds the detail lines to the
        ''' file that an earlier voucher type began, without its header lines.
        ''' </summary>
        Public Sub CreateBOVoucherExternalInterfaceFile(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal FileName As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal VoucherTypeCode As String, ByVal ExportInLocalCurrency As Boolean, ByVal Append As Boolean) Implements IST.CreateBOVoucherExternalInterfaceFile
            ' The same '' convention as the bank export: an empty CurrencyCode matches every
            ' currency.
            Dim Command As New SqlCommand("Select * From " & GetVoucherCommandText() & " as a Where ClusterCode = @ClusterCode And PropertyCode = @PropertyCode And PayMonth = @PayMonth" &
                                          " And VoucherTypeCode = @VoucherTypeCode And (@CurrencyCode = '' Or CurrencyCode = @CurrencyCode) Order By RecordNumber")
            Command.Parameters.AddWithValue("@ClusterCode", If(ClusterCode, ""))
            Command.Parameters.AddWithValue("@PropertyCode", If(PropertyCode, ""))
            Command.Parameters.AddWithValue("@PayMonth", If(PayMonth, ""))
            Command.Parameters.AddWithValue("@VoucherTypeCode", If(VoucherTypeCode, ""))
            Command.Parameters.AddWithValue("@CurrencyCode", If(CurrencyCode, ""))
            Dim Rows As DataTable = ReadExternalInterfaceRows(ClusterCode, Command)
            ' Conversion rewrites DBAmount and CRAmount in the DataTable itself. Both the totals
            ' below and the detail lines therefore carry local amounts.
            If ExportInLocalCurrency Then
                ' Rates caches one GetExchangeRateByMonth call per distinct currency in the rows.
                Dim Rates As New Dictionary(Of String, Decimal)
                For Each Row As DataRow In Rows.Rows
                    Dim RowCurrency As String = If(IsDBNull(Row("CurrencyCode")), Nothing, CStr(Row("CurrencyCode")))
                    ' Rows with no currency keep their amounts unconverted.
                    If String.IsNullOrEmpty(RowCurrency) Then Continue For
                    If Not Rates.ContainsKey(RowCurrency) Then Rates.Add(RowCurrency, CDec(GetExchangeRateByMonth(ClusterCode, PropertyCode, PayMonth, RowCurrency)))
                    ' For example, a DBAmount of 200 at a rate of 3.75 becomes 750.
                    Row("DBAmount") = CDec(Row("DBAmount")) * Rates(RowCurrency)
                    Row("CRAmount") = CDec(Row("CRAmount")) * Rates(RowCurrency)
                Next
            End If
            ' The totals are summed after any conversion, so they match the lines written.
            Dim Values As New Dictionary(Of String, Object) From {{"PayMonth", PayMonth}, {"CurrencyCode", CurrencyCode}, {"VoucherTypeCode", VoucherTypeCode}, {"RecordCount", Rows.Rows.Count},
                                                                 {"TotalDBAmount", Rows.Rows.Cast(Of DataRow)().Sum(Function(R) CDec(R("DBAmount")))},
                                                                 {"TotalCRAmount", Rows.Rows.Cast(Of DataRow)().Sum(Function(R) CDec(R("CRAmount")))}}
            ' Append is passed through. A later voucher type can add its detail lines to the same
            ' file, and the footer lines are written again on each call.
            WriteExternalInterfaceFile(ClusterCode, PropertyCode, InterfaceCode, FileName, Rows, Values, Append)
        End Sub

        ''' <summary>
        ''' Runs the export query on the cluster's database.
        ''' </summary>
        Private Function ReadExternalInterfaceRows(ByVal ClusterCode As String, ByVal Command As SqlCommand) As DataTable
            ' The connection target comes from the cluster's schema record. A missing record
            ' raises EntityNotExistException before any query runs.
            Dim Schema As DBSchema = GetDataBaseSchema(ClusterCode)
            If Schema Is Nothing Then Throw New Entities.Extensions.EntityNotExistException()
            Dim Builder As New SqlConnectionStringBuilder With {.DataSource = Schema.ServerName, .InitialCatalog = Schema.DBName, .UserID = Schema.DBLoginName, .Password = Schema.DBLoginPassword}
            Dim Rows As New DataTable
            ' Using closes the connection. Fill opens a closed connection itself and closes it
            ' again when done.
            Using Connection As New SqlConnection(Builder.ConnectionString)
                Command.Connection = Connection
                Using Adapter As New SqlDataAdapter(Command)
                    ' Fill creates one DataTable column per column of the SELECT. Field values in
                    ' the layout match against these column names.
                    Adapter.Fill(Rows)
                End Using
            End Using
            Return Rows
        End Function

        ''' <summary>
        ''' Writes the lines of the interface's layout, in line and field order: header lines ("H")
        ''' once at the top (left out when appending), detail lines ("D") once per row, footer
        ''' lines ("F") once at the end. A field's value is the row's column of that name, else the
        ''' summary value of that name, else the field value itself as literal text; it is formatted
        ''' with the field's format. Fixed-size interfaces pad or cut each field to its size; the
        ''' others join the fields with the interface's delimiter.
        ''' </summary>
        Private Sub WriteExternalInterfaceFile(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal FileName As String, ByVal Rows As DataTable, ByVal Values As Dictionary(Of String, Object), ByVal Append As Boolean)
            ' The interface row must exist; otherwise nothing is written.
            Dim TheInterface As ExternalInterface = Records(Of ExternalInterface)().FirstOrDefault(Function(I) I.ClusterCode = ClusterCode AndAlso I.PropertyCode = PropertyCode AndAlso I.InterfaceCode = InterfaceCode)
            If TheInterface Is Nothing Then Throw New Entities.Extensions.EntityNotExistException()
            ' The fields are loaded once in line-then-field order. BuildInterfaceLines picks out
            ' each line type from this list.
            Dim Fields As List(Of ExternalInterfaceDetail) = Records(Of ExternalInterfaceDetail)().Where(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode AndAlso D.InterfaceCode = InterfaceCode).OrderBy(Function(D) D.LinePosition).ThenBy(Function(D) D.FieldPosition).ToList
            Dim EncodingTypeID As Integer = TheInterface.TextEncodingTypeID
            Dim EncodingType As TextEncodingType = Records(Of TextEncodingType)().FirstOrDefault(Function(E) E.ClusterCode = ClusterCode AndAlso E.EncodingTypeID = EncodingTypeID)
            ' UTF-8 is the default when the interface has no encoding row or no encoding name.
            Dim FileEncoding As System.Text.Encoding = System.Text.Encoding.UTF8
            If EncodingType IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(EncodingType.EncodingTypeName) Then
                Try
                    ' An encoding name that .NET does not know throws ArgumentException, which
                    ' falls back to UTF-8 instead of failing the export.
                    FileEncoding = System.Text.Encoding.GetEncoding(EncodingType.EncodingTypeName)
                Catch ex As ArgumentException
                    FileEncoding = System.Text.Encoding.UTF8
                End Try
            End If

            Dim Lines As New List(Of String)
            ' Header lines are skipped when appending, so only the first call for a file writes
            ' them.
            If Not Append Then Lines.AddRange(BuildInterfaceLines(TheInterface, Fields, "H", Nothing, Values))
            For Each Row As DataRow In Rows.Rows
                Lines.AddRange(BuildInterfaceLines(TheInterface, Fields, "D", Row, Values))
            Next
            ' Footer lines are written on every call, with that call's summary values.
            Lines.AddRange(BuildInterfaceLines(TheInterface, Fields, "F", Nothing, Values))

            ' A missing folder is created. A bare file name has no folder and is written relative
            ' to the current directory.
            Dim Folder As String = IO.Path.GetDirectoryName(FileName)
            If Not String.IsNullOrEmpty(Folder) AndAlso Not IO.Directory.Exists(Folder) Then IO.Directory.CreateDirectory(Folder)
            If Append Then
                IO.File.AppendAllLines(FileName, Lines, FileEncoding)
            Else
                IO.File.WriteAllLines(FileName, Lines, FileEncoding)
            End If
        End Sub

        Private Shared Function BuildInterfaceLines(ByVal TheInterface As ExternalInterface, ByVal Fields As List(Of ExternalInterfaceDetail), ByVal LineType As String, ByVal Row As DataRow, ByVal Values As Dictionary(Of String, Object)) As List(Of String)
            Dim Lines As New List(Of String)
            ' Line types are compared ignoring case. Fields are grouped by LinePosition, and each
            ' group becomes one output line. A line type with no fields produces no lines.
            For Each LineFields In Fields.Where(Function(F) String.Equals(F.LineType, LineType, StringComparison.OrdinalIgnoreCase)).GroupBy(Function(F) F.LinePosition).OrderBy(Function(G) G.Key)
                Dim Parts As New List(Of String)
                For Each Field As ExternalInterfaceDetail In LineFields.OrderBy(Function(F) F.FieldPosition)
                    ' Resolution order is row column, then summary value, then FieldValue itself
                    ' as literal text. Header and footer calls pass Row as Nothing, so they see
                    ' only summaries or literals.
                    Dim Value As Object = Field.FieldValue
                    If Field.FieldValue IsNot Nothing Then
                        If Row IsNot Nothing AndAlso Row.Table.Columns.Contains(Field.FieldValue) Then
                            Value = Row(Field.FieldValue)
                        ElseIf Values.ContainsKey(Field.FieldValue) Then
                            Value = Values(Field.FieldValue)
                        End If
                    End If
                    Dim Text As String
                    ' A null or DBNull value becomes empty text, which fixed-size export still
                    ' pads to full width.
                    If Value Is Nothing OrElse IsDBNull(Value) Then
                        Text = String.Empty
                    ElseIf Not String.IsNullOrEmpty(Field.FieldFormat) AndAlso TypeOf Value Is IFormattable Then
                        ' The format applies only to IFormattable values such as numbers and
                        ' dates, using the invariant culture. For example, 1234.5 with "0.00"
                        ' becomes "1234.50". Strings ignore the format.
                        Text = CType(Value, IFormattable).ToString(Field.FieldFormat, Globalization.CultureInfo.InvariantCulture)
                    Else
                        Text = Convert.ToString(Value, Globalization.CultureInfo.InvariantCulture)
                    End If
                    ' In fixed-size mode, a field without FieldSize is written as is, neither
                    ' padded nor cut.
                    If TheInterface.FixedSizeExport AndAlso Field.FieldSize.HasValue Then
                        Dim Size As Integer = Field.FieldSize.Value
                        Dim Pad As Char = If(String.IsNullOrEmpty(Field.PaddingChar), " "c, Field.PaddingChar(0))
                        ' Text is cut first, then padded. For example, "ABCDEFG" at size 5 becomes
                        ' "ABCDE", and "12" at size 5 with pad character '0' and left padding
                        ' becomes "00012".
                        If Text.Length > Size Then Text = Text.Substring(0, Size)
                        Text = If(Field.IsPaddingRight, Text.PadRight(Size, Pad), Text.PadLeft(Size, Pad))
                    End If
                    Parts.Add(Text)
                Next
                ' Fixed-size lines join their fields with no separator. Delimited lines use
                ' ExportDelimiter, and a Nothing delimiter also means no separator.
                Lines.Add(String.Join(If(TheInterface.FixedSizeExport, String.Empty, If(TheInterface.ExportDelimiter, String.Empty)), Parts))
            Next
            Return Lines
        End Function

#End Region

    End Class

End Namespace
