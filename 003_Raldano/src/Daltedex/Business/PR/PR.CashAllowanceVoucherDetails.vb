' Builds the allowance lines of a back-office voucher for one cluster, property and pay month. The
' property's allowance mappings that carry a debit account become ordered mapping rules.
' GetBOEmployeesRule matches those rules against the month's cash allowances. Each matched
' employee-allowance pair is then either posted to the voucher through UpdateVoucherDetails or
' logged through InsertBOErrorLog. BOVoucher, RecordNumber and ErrorRecordNumber are ByRef and
' handed on to those helpers, so their changes reach the caller.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Interfaces
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.SystemViews
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Interfaces.ST
Imports System.Data.Entity

Namespace Daltedex.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements Raldano.Daltedex.Interfaces.PR.IPR

#Region "Bo Integration"
        Private Sub CreateCashAllowanceDetails(ByVal STManager As Interfaces.ST.IST, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal MonthlyPayrolls As System.Collections.Generic.List(Of Entities.MonthlyPayroll), ByVal UnitCollections As System.Linq.IQueryable(Of Entities.SystemCollection), ByVal OccupationCollections As System.Linq.IQueryable(Of Entities.SystemCollection), ByVal GradeCollections As System.Linq.IQueryable(Of Entities.SystemCollection), ByVal EmployeeTypeCollections As System.Linq.IQueryable(Of Entities.SystemCollection), ByVal EmployeeCollections As System.Linq.IQueryable(Of Entities.SystemCollection), ByVal AllowanceCollections As System.Linq.IQueryable(Of Entities.SystemCollection), ByRef BOVoucher As Entities.BOVoucher, ByVal BOTCodeSources As System.Collections.Generic.List(Of Entities.BOTCodeSource), ByRef RecordNumber As Integer, ByRef ErrorRecordNumber As Integer)

            ' Mappings are fetched for the same cluster and property as the payroll data, so rules
            ' from other properties never apply.
            Dim BOAllowanceMappings As IQueryable(Of BOAllowanceMapping) = STManager.GetBOAllowanceMappings(ClusterCode, PropertyCode)
            ' Mappings with a null or empty DBAccountNumber are dropped, and the rest are passed
            ' on ordered by RuleNumber. Deduction and vacation fields are set to Nothing because
            ' these rules describe allowances only.
            Dim BOMappingRuleList As IQueryable(Of BOMappingRule) =
                        (From y In BOAllowanceMappings Where Not String.IsNullOrEmpty(y.DBAccountNumber) Order By y.RuleNumber Select New BOMappingRule() With {
                            .AllowanceCode = y.AllowanceCode,
                            .AllowanceCollectionID = y.AllowanceCollectionID,
                            .DeductionCode = Nothing,
                            .DeductionCollectionID = Nothing,
                            .EmployeeNumber = y.EmployeeNumber,
                            .EmployeeTypeCode = y.EmployeeTypeCode,
                            .EmployeeTypeCollectionID = y.EmployeeTypeCollectionID,
                            .GradeCode = y.GradeCode,
                            .GradeCollectionID = y.GradeCollectionID,
                            .OccupationCode = y.OccupationCode,
                            .OccupationCollectionID = y.OccupationCollectionID,
                            .RuleNumber = y.RuleNumber,
                            .UnitID = y.UnitID,
                            .UnitCollectionID = y.UnitCollectionID,
                            .EmployeeCollectionID = y.EmployeeCollectionID,
                            .VacationTypeCode = Nothing,
                            .VacationTypeCollectionID = Nothing,
                            .DBAccountNumber = y.DBAccountNumber,
                            .DBTValues = y.DBTValues
                        })

            ' Only cash allowances with a positive total are kept, so in-kind, zero and negative
            ' amounts produce neither a voucher line nor an error entry. As a deferred LINQ query,
            ' it is evaluated again by each lookup inside the loop.
            Dim MonthlyPayrollAllowances As IQueryable(Of MonthlyPayrollAllowance) =
                (From A In GetMonthlyPayrollAllowances(ClusterCode, PropertyCode, PayMonth) Where
                    A.Allowance.Inkind = False AndAlso
                    A.TotalAmount > 0D)
            ' Runs the matcher in allowance mode, passing Nothing for the deduction and vacation
            ' inputs, which this voucher section does not use.
            Dim AllowanceBOVouchers As List(Of Extensions.SystemViews.BOVoucherEmployeeMappingRule) =
                GetBOEmployeesRule(MonthlyPayrolls, BOMappingRuleList, UnitCollections, OccupationCollections, GradeCollections, EmployeeTypeCollections, EmployeeCollections, AllowanceCollections, Nothing, Nothing, Nothing, MonthlyPayrollAllowances, Nothing, BOVoucherMappingModes.Allowance, False)

            Dim MonthlyPayrollAllowance As MonthlyPayrollAllowance
            Dim Description As String = ""

            For Each AllowanceBOVoucher In AllowanceBOVouchers
                ' Takes the first allowance row for this employee and allowance code, which
                ' supplies both the posted amount and the description.
                MonthlyPayrollAllowance = (From y In MonthlyPayrollAllowances Where y.EmployeeNumber = AllowanceBOVoucher.MonthlyPayroll.EmployeeNumber AndAlso y.AllowanceCode = AllowanceBOVoucher.AllowanceCode).FirstOrDefault
                ' For example, an allowance named Housing gives the description "Allowance:
                ' Housing".
                Description = "Allowance: " + MonthlyPayrollAllowance.Allowance.AllowanceName
                ' A RuleNumber means some mapping rule matched this pair, so the amount is posted
                ' with the allowance code.
                If AllowanceBOVoucher.RuleNumber.HasValue Then
                    UpdateVoucherDetails(STManager, AllowanceBOVoucher, False, False, MonthlyPayrollAllowance.TotalAmount, Description, RecordNumber, BOVoucher, Nothing, BOTCodeSources, Nothing, MonthlyPayrollAllowance.AllowanceCode, Nothing, False)
                Else
                    ' Without a matching rule the amount is recorded against the employee, voucher
                    ' type and pay month, so it is still traceable.
                    InsertBOErrorLog(ClusterCode, PropertyCode, AllowanceBOVoucher.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, PayMonth, ErrorRecordNumber, MonthlyPayrollAllowance.TotalAmount, Description, BOVoucher)
                End If
            Next AllowanceBOVoucher
        End Sub
#End Region

    End Class
End Namespace
