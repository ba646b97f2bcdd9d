' Builds parts of payroll vouchers for working hours. GetTcodeString fills T-code values from a
' monthly payroll's admin unit, occupation, grade, employee type or employee.
' GetTKDailySheetForPayrollVoucher selects the timekeeping sheets for a pay month. The two
' difference subs read a voucher's existing detail rows and append "Difference Amount" rows,
' either per employee or per currency. Both share RecordNumber by reference, so the caller passes
' its last used record number and calls them after the regular rows are in the voucher.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Core
Imports Raldano.Daltedex.Interfaces.HR
Imports System.Data.Entity
Imports System.Transactions
Imports Raldano.Daltedex.Persistence

Namespace Daltedex.Business.PR

    Partial Public Class PR
        Inherits Raldano.Daltedex.Base.BusinessManagerBase
        Implements IPR

#Region "Private Methods"

#Region "Payroll Calculateion Engine"

#Region "Payroll Vouchers"

#Region "Workign hours Vouchers"

        ''' <summary>
        ''' Parses the T-codes stored as XML for the property, then rewrites each code's value and
        ''' serializes the list back to XML. A code keeps its value when it has no TCodeSourceID or
        ''' no matching entry in BOTcodeSources. SingleOrDefault throws if two sources share the
        ''' same ID.
        ''' </summary>
        Private Function GetTcodeString(STManager As IST, ClusterCode As String, PropertyCode As String, Values As String, BOTcodeSources As List(Of BOTCodeSource), MonthlyPayroll As MonthlyPayroll) As String
            Dim TCodes = STManager.GetTCodesFromXML(ClusterCode, PropertyCode, Values)
            For Each dl In TCodes

                If dl.TCodeSourceID IsNot Nothing Then

                    Dim entity = BOTcodeSources.Where(Function(x) x.TCodeSourceID = dl.TCodeSourceID).SingleOrDefault

                    If entity IsNot Nothing Then

                        ' ID 1 takes the value from the admin unit, 2 from occupation, 3 from
                        ' grade, 4 from employee type and 5 from the employee; any other ID leaves
                        ' the value unchanged.
                        Select Case dl.TCodeSourceID
                            Case 1
                                If MonthlyPayroll.UnitID IsNot Nothing Then

                                    ' Looks for the setup whose level matches the code's
                                    ' SetupLevelNumber. When there is no setup or it has no level,
                                    ' the payroll's own admin unit value is used instead.
                                    Dim TCodeSetup = entity.BOTCodeSetups.Where(Function(x) x.AdminUnitLevelNumber = dl.SetupLevelNumber).SingleOrDefault
                                    If TCodeSetup IsNot Nothing AndAlso TCodeSetup.AdminUnitLevelNumber IsNot Nothing Then

                                        Dim PAdminUnits = STManager.GetParentAdminUnits(MonthlyPayroll.AdminUnit)
                                        Dim AdminUnit = PAdminUnits.Where(Function(x) x.UnitLevel = TCodeSetup.AdminUnitLevelNumber).SingleOrDefault
                                        ' A level one past the parent count means the payroll's
                                        ' own unit. For example, with three parent units and a
                                        ' setup level of 4, the payroll's AdminUnit is used rather
                                        ' than a parent.
                                        If PAdminUnits.Count + 1 = TCodeSetup.AdminUnitLevelNumber Then AdminUnit = MonthlyPayroll.AdminUnit

                                        If AdminUnit IsNot Nothing Then
                                            dl.TCodeValue = AdminUnit.BOTCodeValue
                                        Else
                                            ' When no unit exists at the requested level, the
                                            ' value is cleared instead of keeping the value read
                                            ' from the XML.
                                            dl.TCodeValue = Nothing
                                        End If
                                    Else
                                        dl.TCodeValue = MonthlyPayroll.AdminUnit.BOTCodeValue
                                    End If
                                End If
                            Case 2
                                ' Each case tests the code string before it reads the related
                                ' entity, so a blank code leaves the T-code value as read from the
                                ' XML.
                                If Not String.IsNullOrWhiteSpace(MonthlyPayroll.OccupationCode) Then
                                    dl.TCodeValue = MonthlyPayroll.Occupation.BOTCodeValue
                                End If

                            Case 3
                                If Not String.IsNullOrWhiteSpace(MonthlyPayroll.GradeCode) Then
                                    dl.TCodeValue = MonthlyPayroll.Grade.BOTCodeValue
                                End If
                            Case 4
                                If Not String.IsNullOrWhiteSpace(MonthlyPayroll.EmployeeTypeCode) Then
                                    dl.TCodeValue = MonthlyPayroll.EmployeeType.BOTCodeValue
                                End If
                            Case 5
                                If Not String.IsNullOrWhiteSpace(MonthlyPayroll.EmployeeNumber) Then
                                    dl.TCodeValue = MonthlyPayroll.Employee.BOTCodeValue
                                End If

                        End Select

                    End If

                End If

            Next

            ' Serializes the same TCodes list whose items were changed in the loop.
            Return STManager.GetXMLFromTCodes(ClusterCode, TCodes)
        End Function

        ''' <summary>
        ''' Converts the pay month to a date range through GetPayrollMonth, with the time parts
        ''' dropped, and returns a still-composable query.
        ''' </summary>
        Private Function GetTKDailySheetForPayrollVoucher(ClusterCode As String, PropertyCode As String, PayMonth As String) As IQueryable(Of TKDailySheet)
            Dim payrollmonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            Dim TkDailySheets = GetTK().GetTKDailySheetByPeriod(ClusterCode, PropertyCode, payrollmonth.StartDate.Date, payrollmonth.EndDate.Date)


            ' Keeps only approved sheets with positive approved hours. Vacation sheets count only
            ' when their vacation type is not deducted from TK hours.
            Return TkDailySheets.Where(Function(D) D.Approved = True _
                                     AndAlso D.ApprovedHours > 0 _
                                    AndAlso (String.IsNullOrEmpty(D.VacationTypeCode) OrElse D.VacationType.DeductFromTKHours = False))

        End Function

        ''' <summary>
        ''' For each payroll employee, sums that employee's debit and credit rows already in the
        ''' voucher. Existing rows on the difference account are left out of both sums. Then one row
        ''' is added for the gap.
        ''' </summary>
        Private Sub CalculatePayrollVoucherDifferenceByEmployee(ByVal MonthlyPayrolls As List(Of MonthlyPayroll), ByRef BOVOucher As BOVoucher, ByRef RecordNumber As Integer, BOSetup As BOSetup)

            For Each MonthlyPayroll In MonthlyPayrolls
                Dim DBAmount = BOVOucher.BOVoucherDetails.Where(Function(X) X.EmployeeNumber = MonthlyPayroll.EmployeeNumber AndAlso X.DBAmount <> 0 AndAlso X.AccountNumber <> BOSetup.VouchDifferenceAccountNumber).Sum(Function(DB) DB.DBAmount)
                Dim CrAmount = BOVOucher.BOVoucherDetails.Where(Function(X) X.EmployeeNumber = MonthlyPayroll.EmployeeNumber AndAlso X.CRAmount <> 0 AndAlso X.AccountNumber <> BOSetup.VouchDifferenceAccountNumber).Sum(Function(C) C.CRAmount)


                Dim CR As Boolean = False
                Dim DifferenceAmount As Decimal = 0

                ' Equal sums leave DifferenceAmount at 0, so no row is added for that employee.
                If DBAmount > CrAmount Then
                    DifferenceAmount = DBAmount - CrAmount
                    CR = False
                ElseIf CrAmount > DBAmount Then
                    DifferenceAmount = CrAmount - DBAmount
                    CR = True
                End If

                If DifferenceAmount <> 0 Then
                    ' RecordNumber is ByRef, so it is incremented before use and new rows number
                    ' on from the caller's last row. The caller then sees the updated count.
                    RecordNumber += 1
                    Dim Row As New BOVoucherDetail
                    Row.ClusterCode = MonthlyPayroll.ClusterCode
                    Row.PropertyCode = MonthlyPayroll.PropertyCode
                    Row.RecordNumber = RecordNumber
                    Row.PayMonth = MonthlyPayroll.PayMonth

                    Row.VoucherTypeCode = BOVOucher.VoucherTypeCode
                    Row.AccountNumber = BOSetup.VouchDifferenceAccountNumber
                    Row.CurrencyCode = MonthlyPayroll.CurrencyCode
                    Row.EmployeeNumber = MonthlyPayroll.EmployeeNumber
                    ' The amount goes on the side that was larger. For example, debits of 1000 and
                    ' credits of 950 give a row with DBAmount 50.
                    If CR Then Row.CRAmount = DifferenceAmount Else Row.DBAmount = DifferenceAmount
                    Row.RecordDescription = "Difference Amount"

                    BOVOucher.BOVoucherDetails.Add(Row)
                End If

            Next

        End Sub

        ''' <summary>
        ''' Works like the per-employee version but groups by each distinct payroll currency. Each
        ''' group totals every voucher row in that currency, whatever the employee. The rows it adds
        ''' carry no employee number and take the cluster, property and pay month from the
        ''' parameters.
        ''' </summary>
        Private Sub CalculatePayrollVoucherDifference(Clustercode As String, PropertyCode As String, PayMonth As String, MonthlyPayrolls As IQueryable(Of MonthlyPayroll), BOSetup As BOSetup, ByRef BOVOucher As BOVoucher, ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)
            Dim CurrencyCodes = MonthlyPayrolls.Select(Function(M) M.CurrencyCode).Distinct()

            For Each CurrencyCode In CurrencyCodes
                Dim EmployeeNumbers = MonthlyPayrolls.Where(Function(M) M.CurrencyCode = CurrencyCode).Select(Function(M) M.EmployeeNumber)

                ' These sums run in memory over the voucher's detail list, once for each currency.
                Dim DBAmount As Decimal = BOVOucher.BOVoucherDetails.Where(Function(X) X.CurrencyCode = CurrencyCode AndAlso X.DBAmount <> 0 AndAlso X.AccountNumber <> BOSetup.VouchDifferenceAccountNumber).Sum(Function(DB) DB.DBAmount)
                Dim CrAmount As Decimal = BOVOucher.BOVoucherDetails.Where(Function(X) X.CurrencyCode = CurrencyCode AndAlso X.CRAmount <> 0 AndAlso X.AccountNumber <> BOSetup.VouchDifferenceAccountNumber).Sum(Function(C) C.CRAmount)


                Dim CR As Boolean = False
                Dim DifferenceAmount As Decimal = 0

                ' Unlike the per-employee sub, equal totals fall into the Else branch. That yields
                ' 0, which the check below filters out.
                If DBAmount > CrAmount Then
                    DifferenceAmount = DBAmount - CrAmount
                    CR = False
                Else
                    DifferenceAmount = CrAmount - DBAmount
                    CR = True
                End If

                If DifferenceAmount <> 0 Then
                    RecordNumber += 1
                    Dim Row As New BOVoucherDetail
                    Row.ClusterCode = Clustercode
                    Row.PropertyCode = PropertyCode
                    Row.RecordNumber = RecordNumber
                    Row.PayMonth = PayMonth

                    Row.VoucherTypeCode = BOVOucher.VoucherTypeCode
                    Row.AccountNumber = BOSetup.VouchDifferenceAccountNumber
                    Row.CurrencyCode = CurrencyCode
                    If CR Then Row.CRAmount = DifferenceAmount Else Row.DBAmount = DifferenceAmount
                    Row.RecordDescription = "Difference Amount"

                    BOVOucher.BOVoucherDetails.Add(Row)
                End If
            Next


        End Sub

#End Region


#End Region

#End Region

#End Region

#Region "Public Methods"

#Region "Working Hours Vouchers"

        Public Function GetWorkingHoursVoucherView(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of Views.Payroll.Voucher.MainDetails) Implements IPR.GetWorkingHoursVoucherView

        End Function

        Public Sub CreateWorkingHoursVoucher(ClusterCode As String, PropertyCode As String, PayMonth As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) Implements IPR.CreateWorkingHoursVoucher
        End Sub

#End Region

#End Region

    End Class

End Namespace
