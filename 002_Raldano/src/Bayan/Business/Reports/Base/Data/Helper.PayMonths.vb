Imports System.Data.Entity

Namespace Bayan.Business.Reports

Partial Public Module Helper

    ''' <summary>
    ''' The first pay month ("MM/yyyy") of each payroll year of the property, oldest year first: the
    ''' starting months a year-to-date report (AR3) offers.
    ''' </summary>
    Public Function GetFirstPayRollMonthOfYearsDS(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of String)
        Dim Months = GetPayRollMonthDS(DataContext, ClusterCode, PropertyCode)
        Return (From PM In Months
                Group PM By Year = PM.PayMonth.Substring(PM.PayMonth.Length - 4) Into G = Group
                Order By Year
                Select G.OrderBy(Function(x) x.FirstDate).First().PayMonth).ToList()
    End Function

End Module

End Namespace
