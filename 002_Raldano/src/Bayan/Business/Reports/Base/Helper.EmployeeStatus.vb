' Helper members the Bayan reports call (Daltedex's Helper.EmployeeStatus.vb
' and Helper.ComputedRecords.vb hold the same in the Daltedex types).
Imports System.Runtime.CompilerServices
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports
Partial Public Module Helper

    ''' <summary>The payroll months of a property in date order, read from the context the report holds.</summary>
    <Extension()>
    Public Function GetPayRollMonthDS(DataContext As BayanEntities, ClusterCode As String, PropertyCode As String) As List(Of Entities.PayrollMonth)
        Return GetPayRollMonthDS(CType(DataContext, System.Data.Entity.DbContext), ClusterCode, PropertyCode)
    End Function

    ''' <summary>A text quoted for SQL, its quotes doubled.</summary>
    Public Function QTS(Input As String) As Object
        Return "'" & Replace(Input, "'", "''") & "'"
    End Function

End Module
End Namespace
