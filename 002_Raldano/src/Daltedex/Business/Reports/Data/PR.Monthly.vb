' Data methods of the Daltedex monthly payroll reports:
' each reads the report's rows from the month's payroll records of the employees in the report's filter.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports

Partial Public Class HeadCountByNationalityReport
    ''' <summary>
    ''' One row per employee paid in the pay month, counting 1 for the employee's nationality, with the
    ''' property's name and the employee's unit levels; the cross tab sums the counts.
    ''' </summary>
    Private Function GetHeadCountByNationalityDS() As List(Of ReportViews.HeadCountByNationalityView)
        Dim Months As New List(Of String) From {PayMonth}
        Dim PropertyRow = DataContext.Set(Of [Property])().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode)
        Dim Countries = DataContext.Set(Of Country)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        Dim Rows = (From MP In FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, Months, GetFilterEmployeeTypesView()).ToList()
                    Let Nationality = Countries.FirstOrDefault(Function(C) C.CountryCode = MP.Employee.NationalityCode)
                    Select New ReportViews.HeadCountByNationalityView With {
                        .ClusterCode = MP.ClusterCode, .PropertyCode = MP.PropertyCode, .EmployeeNumber = MP.EmployeeNumber, .PayMonth = MP.PayMonth,
                        .PropertyName = If(PropertyRow Is Nothing, Nothing, If(DisplayAlternateNames, PropertyRow.PropertyNameAlternate, PropertyRow.PropertyName)),
                        .NationalityCode = MP.Employee.NationalityCode,
                        .NationalityName = If(Nationality Is Nothing, Nothing, If(DisplayAlternateNames, Nationality.NationalityNameAlternate, Nationality.NationalityName)),
                        .NationalityCount = 1, .Terminated = If(MP.Terminated, False), .UnitID = If(MP.UnitID, 0)}).ToList()
        Dim HelperClass = GetEmployeeHelperClass(Rows)
        HelperClass.ApplyThreeLevelView = True
        HelperClass.Execute()
        Return Rows
    End Function
End Class

Partial Public Class EOMTicketCostReport
    ''' <summary>
    ''' The end-of-month ticket balances of the pay month, one row per employee and age group: the
    ''' month's opening balance, tickets added, taken and adjusted, the closing balance, and its cost
    ''' (closing balance times the cost of a ticket of the employee's sector and class for the age group).
    ''' </summary>
    Private Function GetEOMTicketCostDS() As List(Of EOMTicketCostView)
        Dim Filter = GetFilterView(True).ToList()
        Dim Costs = DataContext.Set(Of TicketCost)().Where(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode).ToList()
        Dim Month = PayMonth
        Dim Rows = (From T In DataContext.Set(Of MonthlyPayrollTicket)().Include("AgeGroup").Include("MonthlyPayroll.Employee").
                        Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode AndAlso T.PayMonth = Month).ToList()
                    Join F In Filter On F.ClusterCode Equals T.ClusterCode And F.PropertyCode Equals T.PropertyCode And F.EmployeeNumber Equals T.EmployeeNumber
                    Let E = T.MonthlyPayroll.Employee
                    Let Cost = Costs.FirstOrDefault(Function(C) C.AgeGroupCode = T.AgeGroupCode AndAlso C.SectorCode = E.TicketSectorCode AndAlso C.ClassCode = E.TicketClassCode)
                    Order By T.EmployeeNumber, T.AgeGroupCode
                    Select New EOMTicketCostView With {
                        .ClusterCode = T.ClusterCode, .PropertyCode = T.PropertyCode, .EmployeeNumber = T.EmployeeNumber,
                        .UnitID = F.UnitID, .EmployeeTypeCode = F.EmployeeTypeCode, .OccupationCode = F.OccupationCode, .CanViewSalaries = F.CanViewSalaries,
                        .StartDate = E.StartDate,
                        .AgeGroupCode = T.AgeGroupCode,
                        .AgeGroupName = If(T.AgeGroup Is Nothing, Nothing, If(DisplayAlternateNames, T.AgeGroup.AgeGroupNameAlternate, T.AgeGroup.AgeGroupName)),
                        .RecordTypeCode = T.AgeGroupCode, .RecordTypeName = If(T.AgeGroup Is Nothing, Nothing, If(DisplayAlternateNames, T.AgeGroup.AgeGroupNameAlternate, T.AgeGroup.AgeGroupName)),
                        .OpenBalance = T.OpenBalance, .Added = T.Added, .Taken = T.Taken, .Adjust = T.Adjustment, .CloseBalance = T.CloseBalance,
                        .TicketAmount = If(T.CloseBalance, 0D) * If(Cost Is Nothing, 0D, Cost.Cost),
                        .MasterCurrencyFormat = MasterCurrencyFormat}).ToList()
        Dim HelperClass = GetEmployeeHelperClass(Rows)
        HelperClass.ApplyEmployeeName = True
        HelperClass.ApplyThreeLevelView = True
        HelperClass.Execute()
        Return Rows
    End Function
End Class

End Namespace
