' Data methods of the Daltedex HR employee reports: each
' reads the report's rows from the employees in the report's filter view and their records.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports

Partial Public Class IntellegenceReport
    ''' <summary>
    ''' The intelligence (security) list: one row per employee of the filter with the property's name,
    ''' the employee's occupation, nationality, mother's name, national number (the security permit),
    ''' origin town, birth place and date, start date, address and home phone.
    ''' </summary>
    Private Function GetIntellegenceDS() As List(Of IntellegenceView)
        ' The filter list is materialized once. Each employee below is then checked with
        ' Filter.Any, which is a linear scan, so the cost grows with employees times filter rows.
        Dim Filter = GetFilterView(True).ToList()
        ' If no property row matches, PropertyName is Nothing on every row.
        Dim PropertyRow = DataContext.Set(Of [Property])().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode)
        Dim Occupations = DataContext.Set(Of Occupation)().Where(Function(O) O.ClusterCode = ClusterCode AndAlso O.PropertyCode = PropertyCode).ToList()
        ' Countries are read for the whole cluster, not just the property. Nationality names are
        ' then matched by CountryCode.
        Dim Countries = DataContext.Set(Of Country)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        ' NationalNumber fills both NationalNumber and SecurityPermitNumber. When no occupation or
        ' country matches, FirstOrDefault leaves that name Nothing.
        Return (From E In DataContext.Set(Of Employee)().Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode).ToList()
                Where Filter.Any(Function(F) F.EmployeeNumber = E.EmployeeNumber)
                Order By E.EmployeeNumber
                Select New IntellegenceView With {
                    .ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                    .EmployeeFullName = If(DisplayAlternateNames, E.EmployeeFullNameAlternate, E.EmployeeFullName),
                    .PropertyName = If(PropertyRow Is Nothing, Nothing, If(DisplayAlternateNames, PropertyRow.PropertyNameAlternate, PropertyRow.PropertyName)),
                    .OccupationCode = E.OccupationCode,
                    .OccupationName = Occupations.Where(Function(O) O.OccupationCode = E.OccupationCode).Select(Function(O) If(DisplayAlternateNames, O.OccupationNameAlternate, O.OccupationName)).FirstOrDefault(),
                    .NationalityCode = E.NationalityCode,
                    .NationalityName = Countries.Where(Function(C) C.CountryCode = E.NationalityCode).Select(Function(C) If(DisplayAlternateNames, C.NationalityNameAlternate, C.NationalityName)).FirstOrDefault(),
                    .MotherName = E.MotherName, .NationalNumber = E.NationalNumber, .SecurityPermitNumber = E.NationalNumber,
                    .OriginTown = E.OriginTown, .BirthPlace = E.BirthPlace, .BirthDate = E.BirthDate, .StartDate = E.StartDate,
                    .Addrees = If(DisplayAlternateNames, E.AddressAlternate, E.Address), .HomePhone = E.HomePhone}).ToList()
    End Function
End Class

Partial Public Class TicketStatementReport
    ''' <summary>
    ''' The ticket statement: the ticket entries (credits and debits) of the employees in the filter dated
    ''' within FromDate..ToDate, with the age group's names, in employee and date order.
    ''' </summary>
    Private Function GetTicketStatementReport() As List(Of Views.Custom.Workflow.Ticket.EmployeeTicket)
        ' Only employees in the filter view keep their tickets.
        Dim Filter = GetFilterView(True).ToList()
        ' FromDate and ToDate must both have values, or .Value throws. Date drops any time of day,
        ' and both bounds are inclusive.
        Dim FirstDay = FromDate.Value.Date, LastDay = ToDate.Value.Date
        ' Include loads each ticket's AgeGroup with the tickets, so both names can be read in
        ' memory. A ticket without an age group gets Nothing for both names.
        Return (From T In DataContext.Set(Of EmployeeTicket)().Include("AgeGroup").
                    Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode AndAlso T.TicketDate >= FirstDay AndAlso T.TicketDate <= LastDay).ToList()
                Where Filter.Any(Function(F) F.EmployeeNumber = T.EmployeeNumber)
                Order By T.EmployeeNumber, T.TicketDate
                Select New Views.Custom.Workflow.Ticket.EmployeeTicket With {
                    .ClusterCode = T.ClusterCode, .PropertyCode = T.PropertyCode, .EmployeeNumber = T.EmployeeNumber,
                    .AdjustmentFlag = T.AdjustmentFlag, .AgeGroupCode = T.AgeGroupCode,
                    .AgeGroupName = If(T.AgeGroup Is Nothing, Nothing, T.AgeGroup.AgeGroupName),
                    .AgeGroupNameAlternate = If(T.AgeGroup Is Nothing, Nothing, T.AgeGroup.AgeGroupNameAlternate),
                    .TicketDate = T.TicketDate, .Credit = T.Credit, .TicketCount = T.TicketCount, .TicketCost = T.TicketCost,
                    .TicketDescription = T.TicketDescription, .PayMonth = T.PayMonth, .Posted = T.Posted, .AddedBySystem = T.AddedBySystem}).ToList()
    End Function
End Class

Partial Public Class TerminatedEmployeesReport
    ''' <summary>
    ''' The employees of the filter whose termination (not reverted) falls in the pay month when
    ''' ShowOnlyForThisMonth, else within FromDate..ToDate; TerminationDate is the termination's date.
    ''' </summary>
    Private Function GetTerminatedEmployeesReport() As List(Of EmployeeView)
        ' Reverted terminations are always excluded. The query stays deferred so that one of the
        ' two period filters is added before it runs.
        Dim Terminations = DataContext.Set(Of Entities.CareerTermination)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode AndAlso Not T.Reverted)
        If ShowOnlyForThisMonth Then
            ' The pay month is copied to a local, so the query uses its value rather than the
            ' property.
            Dim Month = PayMonth
            Terminations = Terminations.Where(Function(T) T.PayMonth = Month)
        Else
            ' This is the date path. It needs FromDate and ToDate to have values, and it matches
            ' MovementDate inclusively at both ends.
            Dim FirstDay = FromDate.Value.Date, LastDay = ToDate.Value.Date
            Terminations = Terminations.Where(Function(T) T.MovementDate >= FirstDay AndAlso T.MovementDate <= LastDay)
        End If
        Dim Terminated = Terminations.ToList()
        ' The inner Join keeps only employees present in EmployeesInThreeLevelAdminUnits. An
        ' employee with two matching terminations gives two rows. TerminationDate comes from the
        ' termination's MovementDate, not from the employee record.
        Return (From E In EmployeesInThreeLevelAdminUnits
                Join T In Terminated On T.EmployeeNumber Equals E.EmployeeNumber
                Order By E.EmployeeNumber
                Select New EmployeeView With {
                    .ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                    .EmployeeName = E.EmployeeName, .EmployeeNameAlternate = E.EmployeeNameAlternate,
                    .UnitID = E.UnitID, .UnitCode = E.UnitCode, .UnitName = E.UnitName, .RecordOrder = E.RecordOrder, .ParentUnitID = E.ParentUnitID,
                    .Level1UnitCode = E.Level1UnitCode, .Level1UnitName = E.Level1UnitName, .Level1RecordOrder = E.Level1RecordOrder,
                    .Level2UnitCode = E.Level2UnitCode, .Level2UnitName = E.Level2UnitName, .Level2RecordOrder = E.Level2RecordOrder,
                    .Level3UnitCode = E.Level3UnitCode, .Level3UnitName = E.Level3UnitName, .Level3RecordOrder = E.Level3RecordOrder,
                    .GradeCode = E.GradeCode, .OccupationCode = E.OccupationCode, .CurrencyCode = E.CurrencyCode, .EmployeeTypeCode = E.EmployeeTypeCode,
                    .EmployeeStateCode = E.EmployeeStateCode, .Archived = E.Archived, .StartDate = E.StartDate,
                    .StartBasicSalary = E.StartBasicSalary, .CurrentBasicSalary = E.CurrentBasicSalary,
                    .TerminationDate = T.MovementDate}).ToList()
    End Function
End Class

Partial Public Class EmployeesLastIncreaseReport
    ''' <summary>
    ''' One row per employee of the filter that had a salary increase: the date of the employee's
    ''' latest posted increase movement and its amount.
    ''' </summary>
    Private Function GetEmployeesLastIncreaseDS() As List(Of MovementView)
        Dim Filter = GetFilterView(True).ToList()
        ' Increases are paired with their movement by cluster and MovementID. Only posted
        ' movements of this property count.
        Dim Increases = (From I In DataContext.Set(Of EmployeeMovementIncreas)()
                         Join M In DataContext.Set(Of EmployeeMovement)() On I.ClusterCode Equals M.ClusterCode And I.MovementID Equals M.MovementID
                         Where M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode AndAlso M.Posted
                         Select M.EmployeeNumber, M.MovementDate, M.MovementID, I.IncreaseAmount).ToList()
        ' Increases are grouped per filtered employee, and the latest movement date wins, with
        ' ties going to the higher MovementID. For example, two increases on the same day with IDs
        ' 7 and 9 report the amount of 9. Employees without a posted increase get no row.
        Return (From I In Increases
                Where Filter.Any(Function(F) F.EmployeeNumber = I.EmployeeNumber)
                Group I By I.EmployeeNumber Into Group
                Let Last = Group.OrderByDescending(Function(X) X.MovementDate).ThenByDescending(Function(X) X.MovementID).First()
                Order By EmployeeNumber
                Select New MovementView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber,
                                              .MovementDate = Last.MovementDate, .LastIncreaseAmount = Last.IncreaseAmount}).ToList()
    End Function
End Class

End Namespace

Namespace Daltedex.Business.Reports

Partial Public Class TotalTakenVacationsReport
    ''' <summary>
    ''' The vacation days taken (vacations that are not credits) that start within FromDate..ToDate,
    ''' summed per employee of the filter and vacation type (the selected types when any are selected).
    ''' </summary>
    Private Function GetTotalTakenVacationDS() As List(Of ReportViews.TotalTakenVacationsView)
        Dim FirstDay = FromDate.Value.Date, LastDay = ToDate.Value.Date
        ' An empty type selection means every vacation type is counted.
        Dim Types = VacationTypesArray
        ' Credit vacations are excluded, and a vacation counts only if its start date falls in the
        ' range. Its end may lie past ToDate. FromDate and ToDate must have values.
        Dim Vacations = DataContext.Set(Of EmployeeVacation)().Include("VacationType").
            Where(Function(V) V.ClusterCode = ClusterCode AndAlso V.PropertyCode = PropertyCode AndAlso Not V.Credit AndAlso V.StartDate >= FirstDay AndAlso V.StartDate <= LastDay).ToList()
        Dim Rows As New List(Of ReportViews.TotalTakenVacationsView)
        ' One group is formed per employee and vacation type, ordered by employee number and then
        ' type code, which is the order the rows are added.
        For Each G In Vacations.Where(Function(V) Types.Count = 0 OrElse Types.Contains(V.VacationTypeCode)).
                                GroupBy(Function(V) New With {Key V.EmployeeNumber, Key V.VacationTypeCode}).OrderBy(Function(X) X.Key.EmployeeNumber).ThenBy(Function(X) X.Key.VacationTypeCode)
            Dim Number = G.Key.EmployeeNumber
            Dim Employee = EmployeesInThreeLevelAdminUnits.FirstOrDefault(Function(E) E.EmployeeNumber = Number)
            ' Vacations of employees missing from EmployeesInThreeLevelAdminUnits are dropped
            ' without a row.
            If Employee Is Nothing Then Continue For
            ' The row starts from the employee's data through RowFrom. Only the vacation fields
            ' are set after that.
            Dim Row = RowFrom(Of ReportViews.TotalTakenVacationsView)(Employee)
            ' Every vacation in the group shares the type code, so the first one supplies the type
            ' for the name.
            Dim VacationType = G.First().VacationType
            Row.VacationTypeCode = G.Key.VacationTypeCode
            Row.VacationTypeName = If(VacationType Is Nothing, Nothing, If(DisplayAlternateNames, VacationType.VacationTypeNameAlternate, VacationType.VacationTypeName))
            ' The days of the group's vacations are added up. For example, vacations of 2, 1 and 5
            ' days give 8.
            Row.VacationDays = G.Sum(Function(V) V.VacationDays)
            Rows.Add(Row)
        Next
        ' An empty list is returned when no vacation matches.
        Return Rows
    End Function
End Class

End Namespace
