' Turns salary transfer workflow requests into before-and-after report rows, one per transfer
' detail line in each request. Each row gets the request's header data and request date, plus the
' request-level description. For both the original and the new side it also gets the account
' number, beneficiary, IBAN, SWIFT code, amount, and bank and branch codes. Bank and branch names
' are filled from lookups when a code is present. The details are parsed into a salary transfer
' request object, and construction only forwards its arguments to the base class, which supplies
' WFRequestEntities and the lookups.
Imports Raldano.Daltedex.Business.Reports.Views.Custom.Workflow
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Entities.Array
Namespace Daltedex.Business.Reports.CustomReport.DataSource.WFRequest
Public Class SalaryTransferRequest
    Inherits Base.WFRequest
    Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByVal RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
    End Sub
    ''' <summary>
    ''' Returns the list typed as Object. A request with two transfer lines produces two rows, both
    ''' carrying the same request date and description.
    ''' </summary>
    Public Overrides Function GetDataSource() As Object
        Dim SalaryTransferRequestList As New List(Of Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.SalaryTransferRequest)
        For Each WFRequest As Raldano.Daltedex.Entities.WFRequest In WFRequestEntities
            ' A new parsed object is created for each request, so transfer lines and description
            ' never carry over between requests.
            Dim RequestDetail As New Raldano.Daltedex.Entities.Extensions.WFRequests.SalaryTransferRequest

            RequestDetail.FillDetails(WFRequest.RequestDetails)

            For Each SalaryTransferDetail In RequestDetail.SalaryTransferDetails
                Dim Transfer As New Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.SalaryTransferRequest

                Transfer.ClusterCode = WFRequest.ClusterCode
                Transfer.PropertyCode = WFRequest.PropertyCode
                Transfer.EmployeeNumber = WFRequest.EmployeeNumber
                Transfer.RequestID = WFRequest.RequestID
                Transfer.RequestDate = WFRequest.RequestDate

                ' The description belongs to the whole request, so it is repeated on every line's
                ' row.
                Transfer.Description = RequestDetail.Description

                ' The detail's State is stored as the transfer type code without any translation.
                Transfer.TransferTypeCode = SalaryTransferDetail.State

                Transfer.PreviousAccountNumber = SalaryTransferDetail.OriginalAccountNumber
                Transfer.PreviousBeneficiaryName = SalaryTransferDetail.OriginalBeneficiary
                Transfer.PreviousIBAN = SalaryTransferDetail.OriginalIBAN
                Transfer.PreviousSwiftCode = SalaryTransferDetail.OriginalSwiftCode
                ' A missing original amount is reported as 0, so a blank amount and a stored zero
                ' produce the same value; an amount of 1500 passes through unchanged.
                Transfer.PreviousTransferAmount = If(SalaryTransferDetail.OriginalTransferAmount Is Nothing, 0, SalaryTransferDetail.OriginalTransferAmount)

                'Bank Name
                Transfer.PreviousBankCode = SalaryTransferDetail.OriginalBank
                ' The lookup only runs for a non-empty code. A code of Nothing or "" leaves the
                ' bank names blank, and an unknown code also leaves them blank while the code
                ' itself stays on the row.
                If Not String.IsNullOrEmpty(SalaryTransferDetail.OriginalBank) Then
                    Dim Bank = ST.GetBank(ClusterCode, PropertyCode, Transfer.PreviousBankCode)
                    If Not Bank Is Nothing Then
                        Transfer.PreviousBankName = Bank.BankName
                        Transfer.PreviousBankNameAlternate = Bank.BankNameAlternate
                    End If
                End If

                'Bank Branch Name
                Transfer.PreviousBankBranchCode = SalaryTransferDetail.OriginalBankBranch
                ' The branch lookup takes only the branch code with the base class cluster and
                ' property, not the bank code, so branch names resolve independently of the bank.
                If Not String.IsNullOrEmpty(SalaryTransferDetail.OriginalBankBranch) Then
                    Dim BankBranch = ST.GetBankBranch(ClusterCode, PropertyCode, Transfer.PreviousBankBranchCode)
                    If Not BankBranch Is Nothing Then
                        Transfer.PreviousBankBranchName = BankBranch.BankBranchName
                        Transfer.PreviousBankBranchNameAlternate = BankBranch.BankBranchNameAlternate
                    End If

                End If


                Transfer.NewAccountNumber = SalaryTransferDetail.AccountNumber
                Transfer.NewBeneficiaryName = SalaryTransferDetail.Beneficiary
                Transfer.NewIBAN = SalaryTransferDetail.IBAN
                Transfer.NewSwiftCode = SalaryTransferDetail.SwiftCode
                ' The same null-to-zero rule as the previous amount applies here.
                Transfer.NewTransferAmount = If(SalaryTransferDetail.TransferAmount Is Nothing, 0, SalaryTransferDetail.TransferAmount)


                'Bank Name
                Transfer.NewBankCode = SalaryTransferDetail.Bank
                ' The new bank and branch names use the same guarded lookups as the previous side,
                ' keyed by the new codes.
                If Not String.IsNullOrEmpty(SalaryTransferDetail.Bank) Then
                    Dim Bank = ST.GetBank(ClusterCode, PropertyCode, Transfer.NewBankCode)
                    If Not Bank Is Nothing Then
                        Transfer.NewBankName = Bank.BankName
                        Transfer.NewBankNameAlternate = Bank.BankNameAlternate
                    End If
                End If

                'Bank Branch Name
                Transfer.NewBankBranchCode = SalaryTransferDetail.BankBranch
                If Not String.IsNullOrEmpty(SalaryTransferDetail.BankBranch) Then
                    Dim BankBranch = ST.GetBankBranch(ClusterCode, PropertyCode, Transfer.NewBankBranchCode)
                    If Not BankBranch Is Nothing Then
                        Transfer.NewBankBranchName = BankBranch.BankBranchName
                        Transfer.NewBankBranchNameAlternate = BankBranch.BankBranchNameAlternate
                    End If

                End If

                ' Every transfer line is added even when all lookups fail, so the row count equals
                ' the number of transfer lines across all requests.
                SalaryTransferRequestList.Add(Transfer)
            Next
        Next
        Return SalaryTransferRequestList

    End Function
End Class
End Namespace
