' Helper members the Daltedex reports call; Bayan's Helper.vb holds
' GetEmployeeStatus in the Bayan statuses.
Imports System.Runtime.CompilerServices
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.Reports
Partial Public Module Helper

    ''' <summary>
    ''' The employee statuses chosen in the filter as the letter codes the payroll rows carry:
    ''' "C" current, "T" terminated, "A" archive, in selection order.
    ''' </summary>
    Public Function GetEmployeeStatus(ByRef FilterCriteiraObj As FilterCriteira) As List(Of String)
        Dim result As New List(Of String)
        For Each item As EmployeeStatus In GetSelectedOtherOptionValue(Of EmployeeStatus)(FilterCriteiraObj)
            Select Case item
                Case EmployeeStatus.Current
                    result.Add("C")
                Case EmployeeStatus.Terminated
                    result.Add("T")
                Case EmployeeStatus.Archive
                    result.Add(Archive)
            End Select
        Next
        Return result
    End Function

    ''' <summary>The payroll months of a property in date order, read from the context the report holds.</summary>
    <Extension()>
    Public Function GetPayRollMonthDS(DataContext As DaltedexEntities, ClusterCode As String, PropertyCode As String) As List(Of Entities.PayrollMonth)
        Return GetPayRollMonthDS(CType(DataContext, System.Data.Entity.DbContext), ClusterCode, PropertyCode)
    End Function

End Module
End Namespace
