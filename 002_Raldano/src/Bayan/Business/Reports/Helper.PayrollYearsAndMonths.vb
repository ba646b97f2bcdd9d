' Builds report data for the payroll periods of one cluster and property: bank transfer rows
' narrowed by a filter view, the distinct years of pay months, the posted months, and the year
' after the latest month. Each function makes its own persistence object on the caller's context,
' and none needs another called first.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Enums
Imports Stimulsoft.Report.Dictionary
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core.Framework.Range

Namespace Bayan.Business.Reports
    Partial Public Module Helper


        '''''''''''''''''''''''''''''''''''''''''''''''' Monthly Payroll Bank Transfare    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Public Function GetMonthlyPayRollBankTransfareDS(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String, ByRef FilterView As IQueryable(Of FilterView)) As IQueryable(Of MonthlyPayrollBankTransfer)

            Dim Prst As New MonthlyPayrollBankTransferPrst(DataContext)

            ' The query is returned unexecuted and runs when enumerated. A transfer row is kept
            ' only if the filter view matches all four keys, and duplicate filter rows repeat it.
            Return (From BT In Prst.GetAll()
                   Join F In FilterView On BT.ClusterCode Equals F.ClusterCode And BT.PropertyCode Equals F.PropertyCode And BT.PayMonth Equals F.PayMonth And BT.EmployeeNumber Equals F.EmployeeNumber
                   Where BT.ClusterCode = ClusterCode And BT.PropertyCode = PropertyCode
                   Select BT)
        End Function

        '''''''''''''''''''''''''''''''''''''''''''''''' Monthly Payroll     ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


        Public Function GetYearDS(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Object)

            Dim Prst As New PayrollMonthPrst(DataContext)

            Dim YearList As List(Of String)

            YearList = (From PM In Prst.GetAll() Where PM.ClusterCode = ClusterCode And PM.PropertyCode = PropertyCode Order By PM.FirstDate Select PM.PayMonth).ToList

            Dim YearListObj As New List(Of Object)

            For Each PayMonth As String In YearList

                Dim Year As String

                ' The year is the four characters from zero-based index 3, and a pay month shorter
                ' than seven characters makes Substring throw.
                Year = PayMonth.Substring(3, 4)

                ' Months arrive ordered by FirstDate, so each year is added once at its first
                ' month, giving chronological order. No months gives an empty list.
                If YearListObj.Any(Function(Item) Item.Key = Year And Item.Value = Year) = False Then

                    YearListObj.Add(New With {.Key = Year, .Value = Year})

                End If

            Next

            Return YearListObj

        End Function

        Public Function GetNextYear(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

            Dim Prst As New PayrollMonthPrst(DataContext)

            ' First throws when there are no pay months. Otherwise a year part of 2024 on the
            ' latest month yields 2025.
            Return CInt((From PM In Prst.GetAll() Where PM.ClusterCode = ClusterCode And PM.PropertyCode = PropertyCode Order By PM.FirstDate Descending Select PM.PayMonth).First.Substring(3, 4)) + 1

        End Function


        Public Function GetPostedPayRollMonthDS(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of String)

            Dim Prst As New PayrollMonthPrst(DataContext)

            Return (From PM In Prst.GetAll() Where PM.ClusterCode = ClusterCode And PM.PropertyCode = PropertyCode And PM.Posted Order By PM.FirstDate Select PM.PayMonth).ToList

        End Function

    End Module
End Namespace
