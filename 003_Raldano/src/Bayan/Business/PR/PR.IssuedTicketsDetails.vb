' Builds the issued-ticket lines of a back-office payroll voucher for one property and pay month.
' Ticket mapping rules are fetched in rule order and reshaped. The employees' tickets dated inside
' the payroll month are collected, and each payroll employee is matched to a rule in one-to-one
' mode. For each matched employee, the ticket costs are summed and posted as a credit (AP) line
' and a debit (expense) line through UpdateVoucherDetails. If the rule lacks that account, the
' line is logged through InsertBOErrorLog instead. The voucher and both record counters are ByRef
' and are threaded through those helpers, so the caller shares their state.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Entities.Extensions.SystemViews

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region " Methods "

#Region "BO"

#Region "BO Ticket"

#Region "Helper"

        ''' <summary>
        ''' MonthlyPayrolls is ByVal, so the filtering below rebinds only the local variable and
        ''' leaves the caller's list untouched. BOVoucher, RecordNumber and ErrorRecordNumber are
        ''' ByRef and are handed on to the voucher and error-log helpers.
        ''' </summary>
        Private Sub CreateIssuedTicketsDetails(ByVal STManager As Interfaces.ST.IST, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal MonthlyPayrolls As List(Of MonthlyPayroll),
                                                  ByVal UnitCollections As IQueryable(Of SystemCollection), ByVal OccupationCollections As IQueryable(Of SystemCollection),
                                                  ByVal GradeCollections As IQueryable(Of SystemCollection), ByVal EmployeeTypeCollections As IQueryable(Of SystemCollection),
                                                  ByVal EmployeeCollections As IQueryable(Of SystemCollection), ByRef BOVoucher As BOVoucher, ByVal BOTCodeSources As List(Of BOTCodeSource),
                                                  ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)

            ' Ordering by RuleNumber fixes the sequence in which rules reach GetBOEmployeesRule.
            Dim TicketMappings = STManager.GetBOTicketMappings(ClusterCode, PropertyCode).OrderBy(Function(x) x.RuleNumber)

            ' Copies each mapping's match criteria (employee, type, grade, occupation, unit and
            ' their collections) and its credit and debit accounts with their T-values into the
            ' BOMappingRule shape that GetBOEmployeesRule takes.
            Dim Rules = (From R In TicketMappings
                         Select New SystemViews.BOMappingRule With
                          {
                           .EmployeeNumber = R.EmployeeNumber,
                           .EmployeeTypeCode = R.EmployeeTypeCode,
                           .EmployeeTypeCollectionID = R.EmployeeTypeCollectionID,
                           .GradeCode = R.GradeCode,
                           .GradeCollectionID = R.GradeCollectionID,
                           .OccupationCode = R.OccupationCode,
                           .OccupationCollectionID = R.OccupationCollectionID,
                           .RuleNumber = R.RuleNumber,
                           .UnitID = R.UnitID,
                           .UnitCollectionID = R.UnitCollectionID,
                           .CRAccountNumber = R.CRAccountNumber,
                           .CRTvalues = R.CRTValues,
                           .DBAccountNumber = R.DBAccountNumber,
                           .DBTvalues = R.DBTValues,
                           .EmployeeCollectionID = R.EmployeeCollectionID
                          })

            Dim PayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)

            ' Keeps tickets dated from FirstDate to LastDate, both inclusive, and drops credit
            ' tickets and those whose AdjustmentFlag is "A".
            Dim Tickets = GetHR.GetEmployeeTicketsByPropertyCode(ClusterCode, PropertyCode).Where(Function(A) A.TicketDate >= PayrollMonth.FirstDate AndAlso A.TicketDate <= PayrollMonth.LastDate AndAlso
                                                                                              A.Credit = False AndAlso A.AdjustmentFlag <> "A")

            ' Only payroll rows that pass HasTickets go on to rule matching.
            MonthlyPayrolls = MonthlyPayrolls.Where(AddressOf HasTickets).ToList

            Dim VoucherMappingRules = GetBOEmployeesRule(MonthlyPayrolls, Rules, UnitCollections, OccupationCollections, GradeCollections, EmployeeTypeCollections, EmployeeCollections,
                                                 Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Constants.BOVoucherMappingModes.OneToOneEmployeeMapping, False)
            Dim TicketsList = Tickets.ToList

            For Each VoucherMappingRule In VoucherMappingRules
                ' Sums this employee's ticket costs. An employee with no tickets in the month gets
                ' an amount of zero but still produces lines or error entries below.
                Dim Issued = Tickets.Where(Function(T) T.EmployeeNumber = VoucherMappingRule.MonthlyPayroll.EmployeeNumber).Select(Function(T) T.TicketCost)

                Dim IssuedAmount As Decimal = 0

                ' Count is checked first, so Sum runs only on a non-empty set.
                If Issued.Count > 0 Then
                    IssuedAmount = Issued.Sum()
                End If

                ' With this prefix, the narrations become "Issued Tickets  AP" and "Issued Tickets
                ' expense", each with two spaces, because both suffixes start with a space.
                Dim Text As String = "Issued Tickets "

                ' The credit and debit sides are handled independently, so a rule missing both
                ' accounts writes two error entries, each carrying the issued amount.
                If VoucherMappingRule.CRAccountNumber IsNot Nothing Then
                    Dim Narration As String = Text & " AP"

                    UpdateVoucherDetails(STManager, VoucherMappingRule, True, True, IssuedAmount, Narration, RecordNumber, BOVoucher, Nothing, BOTCodeSources, Nothing, Nothing, Nothing, False)
                Else
                    Dim ErrorMessage As String = Text & " AP not mapped"

                    InsertBOErrorLog(VoucherMappingRule.MonthlyPayroll.ClusterCode, VoucherMappingRule.MonthlyPayroll.PropertyCode, VoucherMappingRule.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode,
                                     VoucherMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, IssuedAmount, ErrorMessage, BOVoucher)
                End If

                ' The debit call differs from the credit call only in its two flags, which are
                ' False here instead of True.
                If VoucherMappingRule.DBAccountNumber IsNot Nothing Then
                    Dim Narration As String = Text & " expense"

                    UpdateVoucherDetails(STManager, VoucherMappingRule, False, False, IssuedAmount, Narration, RecordNumber, BOVoucher, Nothing, BOTCodeSources, Nothing, Nothing, Nothing, False)
                Else
                    Dim ErrorMessage As String = Text & " expense not mapped"

                    InsertBOErrorLog(VoucherMappingRule.MonthlyPayroll.ClusterCode, VoucherMappingRule.MonthlyPayroll.PropertyCode, VoucherMappingRule.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode, VoucherMappingRule.MonthlyPayroll.PayMonth, ErrorRecordNumber, IssuedAmount, ErrorMessage, BOVoucher)
                End If
            Next

        End Sub

#End Region

#End Region

#End Region

#End Region

    End Class
End Namespace
