' The report base's filter builders that the Bayan reports call:
' the employees, employee types and admin units the report's filter screen selected for the session
' (the multi-selection arrays), and the filter view joining them (TrainingBase.GetFilterView shows the join).
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.Reports
Partial Public MustInherit Class BayanReportBase

    ''' <summary>
    ''' The employees of the cluster and property that the session selected, each with the report's pay
    ''' month (none in design view). With no employee selected, every employee when AllWhenNoneSelected
    ''' is True, else Nothing.
    ''' </summary>
    Public Function GetEmployeesFilter(AllWhenNoneSelected As Boolean) As IQueryable(Of EmployeeFilterView)
        Dim Employees = New EmployeePrst(DataContext).GetAll.Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode)
        Dim Selected = DataContext.Set(Of EmployeesArray)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.SessionID = SessionID)
        If Selected.Any() Then
            Employees = From E In Employees Join A In Selected On E.EmployeeNumber Equals A.EmployeeNumber Select E
        ElseIf Not AllWhenNoneSelected Then
            Return Nothing
        End If
        Dim Month = If(DesignView, Nothing, PayMonth)
        Return From E In Employees
               Select New EmployeeFilterView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                                                   .EmployeeTypeCode = E.EmployeeTypeCode, .UnitID = E.UnitID, .OccupationCode = E.OccupationCode, .PayMonth = Month}
    End Function

    ''' <summary>
    ''' The employee types the user may view in the cluster and property, narrowed to those the session
    ''' selected when it selected any; CanViewSalaries is the user's right on the type.
    ''' </summary>
    Public Function GetEmployeeTypesFilter() As IQueryable(Of EmployeeTypeFilterView)
        Dim Types = New UserEmployeeTypePrst(DataContext).GetAll.Where(Function(U) U.UserID = UserID AndAlso U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode AndAlso U.HasViewRight)
        Dim Selected = DataContext.Set(Of EmployeeTypesArray)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.SessionID = SessionID)
        If Selected.Any() Then
            Types = From U In Types Join A In Selected On U.EmployeeTypeCode Equals A.EmployeeTypeCode Select U
        End If
        Return From U In Types
               Select New EmployeeTypeFilterView With {.ClusterCode = U.ClusterCode, .PropertyCode = U.PropertyCode, .EmployeeTypeCode = U.EmployeeTypeCode,
                                                       .CanViewSalaries = If(U.CanViewSalaries, False)}
    End Function

    ''' <summary>The admin units of the cluster and property that the session selected, or all of them when it selected none.</summary>
    Public Function GetAdminUnitsFilter() As IQueryable(Of AdminUnitFilterView)
        Dim Units = New AdminUnitPrst(DataContext).GetAll.Where(Function(U) U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode)
        Dim Selected = DataContext.Set(Of AdminUnitsArray)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.SessionID = SessionID)
        If Selected.Any() Then
            Units = From U In Units Join A In Selected On U.UnitID Equals A.UnitID Select U
        End If
        Return From U In Units Select New AdminUnitFilterView With {.ClusterCode = U.ClusterCode, .PropertyCode = U.PropertyCode, .UnitID = U.UnitID}
    End Function

    ''' <summary>
    ''' The employees the report covers: the selected employees (a sample of the property's employees in
    ''' design view) of a selected admin unit and of an employee type the user may view.
    ''' </summary>
    Public Function GetFilterView(Optional GetEmployeeView As Boolean = True) As IQueryable(Of FilterView)
        Dim Employees = GetEmployeesFilter(True)
        If DesignView Then Employees = Employees.Take(NumberOfRecordInDesignView)
        If FilterMode = FilterModeEnum.Payroll Then
            ' A payroll report filters payroll rows: one row per employee and considered pay month, with
            ' the month's own unit and type (the pay month is what GetMonthlyPayrolls joins on).
            Dim Months = If(ConsideredPayrollMonths.Count = 0, New List(Of String) From {PayMonth}, ConsideredPayrollMonths)
            Return From MP In DataContext.Set(Of Entities.MonthlyPayroll)()
                   Join E In Employees On MP.ClusterCode Equals E.ClusterCode And MP.PropertyCode Equals E.PropertyCode And MP.EmployeeNumber Equals E.EmployeeNumber
                   Join A In GetAdminUnitsFilter() On MP.ClusterCode Equals A.ClusterCode And MP.PropertyCode Equals A.PropertyCode And MP.UnitID.Value Equals A.UnitID
                   Join T In GetEmployeeTypesFilter() On MP.ClusterCode Equals T.ClusterCode And MP.PropertyCode Equals T.PropertyCode And MP.EmployeeTypeCode Equals T.EmployeeTypeCode
                   Where Months.Contains(MP.PayMonth)
                   Select New FilterView With {.ClusterCode = MP.ClusterCode, .PropertyCode = MP.PropertyCode, .EmployeeNumber = MP.EmployeeNumber,
                                               .EmployeeTypeCode = MP.EmployeeTypeCode, .UnitID = MP.UnitID.Value, .OccupationCode = MP.OccupationCode,
                                               .CanViewSalaries = T.CanViewSalaries, .PayMonth = MP.PayMonth}
        End If
        Return From E In Employees
               Join A In GetAdminUnitsFilter() On E.ClusterCode Equals A.ClusterCode And E.PropertyCode Equals A.PropertyCode And E.UnitID Equals A.UnitID
               Join T In GetEmployeeTypesFilter() On E.ClusterCode Equals T.ClusterCode And E.PropertyCode Equals T.PropertyCode And E.EmployeeTypeCode Equals T.EmployeeTypeCode
               Select New FilterView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber,
                                           .EmployeeTypeCode = E.EmployeeTypeCode, .UnitID = E.UnitID, .OccupationCode = E.OccupationCode,
                                           .CanViewSalaries = T.CanViewSalaries, .PayMonth = Nothing}
    End Function

    ''' <summary>
    ''' Offers a single value the report reads by its lexicon caption (GetStringSingleValue): a combo box
    ''' of the codes given (Key and Value) after an empty entry. The option holds the empty entry until the
    ''' user chooses, so it reads as "any" even while the report is still registering its options.
    ''' </summary>
    Protected Sub AddSingleValueOption(Caption As String, Codes As IEnumerable)
        Dim Description = Lexicon.GetLexiconText(Caption)
        Helper.AddOtherOptionsToFilterCriteiraObj(FilterCriteiraObj, Helper.GetFilterSourceViewWithEmptyRecord(Of String, String)(Codes, New FilterSource(Of String, String) With {.Key = "", .Value = ""}), OtherOptionsEnum.ComboBox, Description)
        For Each O In FilterCriteiraObj.OtherOptionsSelectionList.Where(Function(X) X.Description = Description AndAlso X.Value Is Nothing)
            O.Value = ""
        Next
    End Sub

End Class
End Namespace
