' Builds a payroll voucher line: employee summary details, currency, an account with T-codes,
' debit and credit amounts, and a salary breakdown. One constructor fills the employee's unit and
' level 1 unit from two admin units and takes the account from a stored back office account. The
' other copies the amounts, hours, text and currency of a stored voucher detail and sets the side.
' Both constructors create or take an Account and attach the given T-codes to it, so Account is
' never Nothing after either of them runs.
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping

Namespace Bayan.Entities.Extensions.Views.Payroll.Voucher
    Public Class MainDetails
        ''' <summary>
        ''' Starts as an empty summary so the constructors can set unit fields even when no summary
        ''' is passed.
        ''' </summary>
        Public Property EmployeeMainDetails As SummarizedMainDetails = New SummarizedMainDetails
        Public Property CurrencyCode As String
        Public Property CurrencyName As String
        Public Property CurrencyNameAlternate As String
        Public Property Account As Account

        Public Property DBAmount As Decimal
        Public Property CRAmount As Decimal

        Public Property WorkingHours As Decimal?
        Public Property RecordDescription As String
        Public Property RecordNumber As Integer
        Public Property Salary As Decimal?
        Public Property Housing As Decimal?
        Public Property Transportation As Decimal?
        Public Property Others As Decimal?
        Public Property Total As Decimal?
        Public Property SalaryAccounts As Account
        Public Property SalaryTCodes As List(Of TCode)
        ''' <summary>
        ''' The side of the line (headcount voucher, PR.UpdateVoucherDetails).
        ''' </summary>
        Public Property CreditDebit As Enums.CreditDebit

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A line of the detailed voucher view (PR.BOVoucher): the employee's details with the line's admin
        ''' unit and its parent as the unit and level 1 unit, and the unit's account with the line's
        ''' T-codes.
        ''' </summary>
        Public Sub New(ByVal AdminUnit As Entities.AdminUnit, ByVal ParentAdminUnit As Entities.AdminUnit, ByVal BasicDetails As Views.HR.EmployeeProfile.BasicDetails,
                       ByVal SummarizedMainDetails As SummarizedMainDetails, ByVal TCodes As List(Of TCode), ByVal Account As Entities.BOAccount)
            ' A passed summary replaces the default, and the basic details and unit fields below
            ' are written onto it.
            If SummarizedMainDetails IsNot Nothing Then EmployeeMainDetails = SummarizedMainDetails
            If BasicDetails IsNot Nothing Then EmployeeMainDetails.EmployeeBasicDetails = BasicDetails
            ' With no admin unit the unit fields keep their earlier values; the same holds for the
            ' level 1 fields when the parent is Nothing.
            If AdminUnit IsNot Nothing Then
                EmployeeMainDetails.UnitID = AdminUnit.UnitID
                EmployeeMainDetails.UnitName = AdminUnit.UnitName
                EmployeeMainDetails.UnitNameAlternate = AdminUnit.UnitNameAlternate
            End If
            If ParentAdminUnit IsNot Nothing Then
                EmployeeMainDetails.Level1UnitID = ParentAdminUnit.UnitID
                EmployeeMainDetails.Level1UnitName = ParentAdminUnit.UnitName
                EmployeeMainDetails.Level1UnitNameAlternate = ParentAdminUnit.UnitNameAlternate
            End If
            ' The account is always new here; with no back office account, only the T-codes are
            ' set.
            Me.Account = New Account With {.TCodeValues = TCodes}
            If Account IsNot Nothing Then
                Me.Account.AccountNumber = Account.AccountNumber
                Me.Account.AccountName = Account.AccountName
                Me.Account.AccountNameAlternate = Account.AccountNameAlternate
            End If
        End Sub

        ''' <summary>
        ''' A line of the headcount voucher view (PR.UpdateVoucherDetails): the voucher line's amounts, hours, text and
        ''' currency with the employee's details, the side, and the account with its T-codes.
        ''' </summary>
        Public Sub New(ByVal EmployeeProfileView As SummarizedMainDetails, ByVal BOVoucherDetail As Entities.BOVoucherDetail,
                       ByVal CreditDebit As Enums.CreditDebit, ByVal TCodes As List(Of TCode), ByVal Account As Account)
            If EmployeeProfileView IsNot Nothing Then EmployeeMainDetails = EmployeeProfileView
            ' BOVoucherDetail is read without a check, so this constructor needs a voucher detail
            ' that is not Nothing.
            DBAmount = BOVoucherDetail.DBAmount
            CRAmount = BOVoucherDetail.CRAmount
            WorkingHours = BOVoucherDetail.WorkingHours
            RecordDescription = BOVoucherDetail.RecordDescription
            RecordNumber = BOVoucherDetail.RecordNumber
            CurrencyCode = BOVoucherDetail.CurrencyCode
            If BOVoucherDetail.Currency IsNot Nothing Then
                CurrencyName = BOVoucherDetail.Currency.CurrencyName
                CurrencyNameAlternate = BOVoucherDetail.Currency.CurrencyNameAlternate
            End If
            Me.CreditDebit = CreditDebit
            ' A given account is used as passed; otherwise a new one takes only the detail's
            ' account number. Either way the T-codes are set on it next.
            Me.Account = If(Account, New Account With {.AccountNumber = BOVoucherDetail.AccountNumber})
            Me.Account.TCodeValues = TCodes
        End Sub
    End Class
End Namespace
