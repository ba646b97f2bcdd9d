' Builds the bank-details rows of a custom report from the employee bank records of the current
' cluster and property, keeping only records whose cluster, property and employee number match a
' row of FilterView. Each match is projected into a flat report row. Branch names are read through
' the BankBranch link only when a branch code is set, and a missing transfer amount becomes zero.
Imports Raldano.Bayan.Business.Reports.Views.Custom.Workflow.NewHire
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports.CustomReport.DataSource
    Public Class EmployeeBank
        Inherits Base.Bayan
        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub
        Public Overrides Function GetDataSource() As Object
            ' Nothing runs against the data context here; the query below extends this one and
            ' executes once, at ToList.
            Dim QueryCollection As IQueryable(Of Global.Raldano.Bayan.Entities.EmployeeBank) = FunctionsModule.GetEmployeeBanks(DataContext, ClusterCode, PropertyCode)
            ' This is an inner join on a composite key: an employee with no filter row yields no
            ' row, and one matched by two filter rows appears twice.
            Return (From EmployeeBank In QueryCollection
                    Join Filter In FilterView On New With {Key EmployeeBank.ClusterCode, Key EmployeeBank.PropertyCode, Key EmployeeBank.EmployeeNumber} Equals _
                        New With {Key Filter.ClusterCode, Key Filter.PropertyCode, Key Filter.EmployeeNumber}
                    Select New Reports.Views.Custom.Workflow.NewHire.EmployeeBank With {
                    .ClusterCode = EmployeeBank.ClusterCode,
                    .PropertyCode = EmployeeBank.PropertyCode,
                    .EmployeeNumber = EmployeeBank.EmployeeNumber,
                    .BankBranchCode = EmployeeBank.BankBranchCode,
                    .BankBranchName = If(EmployeeBank.BankBranchCode IsNot Nothing, EmployeeBank.BankBranch.BankBranchName, Nothing),
                    .BankBranchNameAlternate = If(EmployeeBank.BankBranchCode IsNot Nothing, EmployeeBank.BankBranch.BankBranchNameAlternate, Nothing),
                    .BankAccountNumber = EmployeeBank.BankAccountNumber,
                    .IBAN = EmployeeBank.IBAN,
                    .TransferAmount = If(EmployeeBank.TransferAmount.HasValue, EmployeeBank.TransferAmount, 0)
            }).ToList
        End Function
    End Class
End Namespace
