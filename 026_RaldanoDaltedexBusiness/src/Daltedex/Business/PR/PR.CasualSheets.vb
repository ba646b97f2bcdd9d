Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Daltedex.Interfaces.PR

Namespace Daltedex.Business.PR

    ''' <summary>
    ''' The casual and city-ledger sheet operations. The first commit's PR.28.vb holds them,
    ''' written against a schema that is not there (Employee.Resident and SeparationReason, the
    ''' casual sheet's leave and transfer columns); it is left out of the build.
    ''' </summary>
    Partial Public Class PR

        ''' <summary>
        ''' As PR.28's: the payroll month of the sheet must still take transactions.
        ''' </summary>
        Public Sub ValidateDeleteMonthlyPayrollCasualSheet(MonthlyPayrollCasualSheet As Entities.MonthlyPayrollCasualSheet) Implements Raldano.Daltedex.Interfaces.PR.IPR.ValidateDeleteMonthlyPayrollCasualSheet
            GetST.ValidatePayrollMonthTransaction(MonthlyPayrollCasualSheet.ClusterCode, MonthlyPayrollCasualSheet.PropertyCode, MonthlyPayrollCasualSheet.PayMonth, MonthlyPayrollCasualSheet.EmployeeNumber)
        End Sub

#Region "Not implemented in the first commit"

        Public Sub DeleteMonthlyPayrollCasualSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, Commit As Boolean) Implements Raldano.Daltedex.Interfaces.PR.IPR.DeleteMonthlyPayrollCasualSheet
            Throw New NotImplementedException()
        End Sub

        Public Function GetMonthlyCasualSheetView(ClusterCode As String, PropertyCode As String, PayMonth As String, CurrencyCode As String, EmployeeStateCode As String, UserID As Integer) As List(Of Sheets.Casual) Implements Raldano.Daltedex.Interfaces.PR.IPR.GetMonthlyCasualSheetView
            Throw New NotImplementedException()
        End Function

        Public Function GetMonthlyCasualSheetViewByEmployeeNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As Sheets.Casual Implements Raldano.Daltedex.Interfaces.PR.IPR.GetMonthlyCasualSheetViewByEmployeeNumber
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeesForCasualSheet(ClusterCode As String, PropertyCode As String, UserID As Integer, CurrencyCode As String, EmployeeStateCode As String) As List(Of Views.HR.EmployeeProfile.BasicDetails) Implements Raldano.Daltedex.Interfaces.PR.IPR.GetEmployeesForCasualSheet
            Throw New NotImplementedException()
        End Function

        Public Function GetCityLedgerDocumentSheetViewByEmployeeNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String, EmployeeNumber As String) As Sheets.CityLedger Implements Raldano.Daltedex.Interfaces.PR.IPR.GetCityLedgerDocumentSheetViewByEmployeeNumber
            Throw New NotImplementedException()
        End Function

        Public Function GetCityLedgerDocuments(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of String) Implements Raldano.Daltedex.Interfaces.PR.IPR.GetCityLedgerDocuments
            Throw New NotImplementedException()
        End Function

        Public Function CityLedgerDocumentExists(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String) As Boolean Implements Raldano.Daltedex.Interfaces.PR.IPR.CityLedgerDocumentExists
            Throw New NotImplementedException()
        End Function
#End Region

    End Class

End Namespace
