' Returns a one-row DataTable named RecordType whose columns are named after
' PayrollReportRecordType members, giving a report one integer per record type. Columns are added
' in a fixed order and the row's values are assigned by position, so the two sequences must stay
' aligned.
Namespace Bayan.Business.Reports.CustomReport.DataSource
    ''' <summary>
    ''' PayrollRecordType DataSource . 
    ''' </summary>
    ''' <remarks>
    '''   - Created : October 20, 2014
    ''' </remarks>
    Public Class PayrollRecordType : Inherits Base.Bayan

        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        Public Overrides Function GetDataSource() As Object
            Dim DataTable As New DataTable
            DataTable.TableName = "RecordType"

            ' Column names come from each enum member's ToString, so renaming a member renames its
            ' column.
            DataTable.Columns.Add(New DataColumn(PayrollReportRecordType.HeadCount.ToString, GetType(Integer)))
            DataTable.Columns.Add(New DataColumn(PayrollReportRecordType.WorkingDays.ToString, GetType(Integer)))
            DataTable.Columns.Add(New DataColumn(PayrollReportRecordType.BasicSalary.ToString, GetType(Integer)))
            DataTable.Columns.Add(New DataColumn(PayrollReportRecordType.ActualSalary.ToString, GetType(Integer)))
            DataTable.Columns.Add(New DataColumn(PayrollReportRecordType.DueSalary.ToString, GetType(Integer)))
            DataTable.Columns.Add(New DataColumn(PayrollReportRecordType.Allowance.ToString, GetType(Integer)))
            DataTable.Columns.Add(New DataColumn(PayrollReportRecordType.TotalAllownaces.ToString, GetType(Integer)))
            DataTable.Columns.Add(New DataColumn(PayrollReportRecordType.GrossSalary.ToString, GetType(Integer)))
            DataTable.Columns.Add(New DataColumn(PayrollReportRecordType.Deducation.ToString, GetType(Integer)))
            DataTable.Columns.Add(New DataColumn(PayrollReportRecordType.TotalDeductions.ToString, GetType(Integer)))
            DataTable.Columns.Add(New DataColumn(PayrollReportRecordType.NetSalary.ToString, GetType(Integer)))
            ' ItemArray fills columns by position, and more values than the eleven columns would
            ' throw. HeadCount gets 1, WorkingDays 2, DueSalary 5, Allowance 7 and NetSalary 12.
            ' Adding a column means adding a value at the same position.
            Dim Row = DataTable.NewRow
            Row.ItemArray = {1 _
                             , 2 _
                             , 3 _
                             , 4 _
                             , 5 _
                             , 7 _
                             , 8 _
                             , 9 _
                             , 10 _
                             , 11 _
                             , 12
            }
            DataTable.Rows.Add(Row)
            Return DataTable
        End Function
    End Class

End Namespace
