' Bayan copy of the Daltedex report file Daltedex/Business/Reports/MonthlyPayrollBase.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.Reports
    Partial Public MustInherit Class MonthlyPayrollBase
        Inherits BayanReportBase

        Public Sub New(pmEFConnStr As String)
            MyBase.New(pmEFConnStr)
        End Sub


        Public Sub New(pmEFConnStr As String, SourceParameter As SourceEnum)
            MyBase.New(pmEFConnStr, SourceParameter)
        End Sub
        Public Sub New(pmDataContext As EntityFramework.BayanEntities)
            MyBase.new(pmDataContext)
        End Sub


        ''' <summary>
        ''' Design-view queries take this many rows, through the Take in
        ''' GetEmployeesFilterDesignView.
        ''' </summary>
        Public Overridable Shadows ReadOnly Property NumberOfRecordInDesignView As Integer
            Get
                Return 100
            End Get
        End Property


        ''' <summary>
        ''' This untyped field stays Nothing until the first read and then caches the month for the
        ''' instance's lifetime. ClearPayMonthList does not reset it.
        ''' </summary>
        Dim _PayMonth


        ''' <summary>
        ''' Design view uses the last month of the pay-month dataset for the cluster and property.
        ''' Otherwise the month comes from the filter criteria. Callers that slice the value take
        ''' characters 0-1 as the month and 3-6 as the year.
        ''' </summary>
        ReadOnly Property PayMonth() As String
            Get
                ' A Nothing result is not cached, so the next read calls the helper again.
                If _PayMonth Is Nothing Then
                    If DesignView Then
                        ' Last() throws when the helper returns no pay months.
                        _PayMonth = Helper.GetPayRollMonthDS(DataContext, ClusterCode, PropertyCode).Last().PayMonth
                    Else
                        _PayMonth = Helper.GetPayMonth(FilterCriteiraObj)
                    End If
                End If
                Return _PayMonth
            End Get
        End Property

        Dim _FromPayMonth

        ''' <summary>
        ''' Same caching pattern as PayMonth, using the range start from the filter. In design view
        ''' it holds the same month as PayMonth and ToPayMonth.
        ''' </summary>
        ReadOnly Property FromPayMonth() As String
            Get
                If _FromPayMonth Is Nothing Then
                    If DesignView Then
                        _FromPayMonth = Helper.GetPayRollMonthDS(DataContext, ClusterCode, PropertyCode).Last().PayMonth
                    Else
                        _FromPayMonth = Helper.GetFromPayMonth(FilterCriteiraObj)
                    End If
                End If
                Return _FromPayMonth
            End Get
        End Property

        Dim _ToPayMonth

        ''' <summary>
        ''' Range end of the filter, cached the same way. In design view it equals FromPayMonth,
        ''' which makes a one-month range.
        ''' </summary>
        ReadOnly Property ToPayMonth() As String
            Get
                If _ToPayMonth Is Nothing Then
                    If DesignView Then
                        _ToPayMonth = Helper.GetPayRollMonthDS(DataContext, ClusterCode, PropertyCode).Last().PayMonth
                    Else
                        _ToPayMonth = Helper.GetToPayMonth(FilterCriteiraObj)
                    End If
                End If
                Return _ToPayMonth
            End Get
        End Property


        ''' <summary>
        ''' Not cached; the filter is read on every access.
        ''' </summary>
        ReadOnly Property YTD As Boolean

            Get
                Return Helper.GetYTD(FilterCriteiraObj)
            End Get
        End Property

        ''' <summary>
        ''' Guard shared by CreatePayMonthList and AddPayMonthsToList. Once it is set, both return
        ''' at once, so ConsideredPayrollMonths is filled only once until ClearPayMonthList resets
        ''' it.
        ''' </summary>
        Dim _PayMonthListCreated As Boolean

        ''' <summary>
        ''' Only the flag is reset. The list itself is emptied by the next CreatePayMonthList, and
        ''' the cached month fields keep their values.
        ''' </summary>
        Public Sub ClearPayMonthList()
            _PayMonthListCreated = False
        End Sub
        Public Sub CreatePayMonthList(Period As PeriodEnum)


            If _PayMonthListCreated Then
                Exit Sub
            End If



            ' AddPayMonthsToList never clears the list, so calling it directly appends to whatever
            ' is already there. Clearing here makes the list start empty.
            ConsideredPayrollMonths.Clear()

            If DesignView Then
                ConsideredPayrollMonths.Add(Helper.GetPayRollMonthDS(DataContext, ClusterCode, PropertyCode).Last().PayMonth)
                _PayMonthListCreated = True
            Else
                ' Year-to-date or in-between modes expand to a run of months. AddPayMonthsToList
                ' sets the guard flag itself.
                If YTDBehavior Or YTD Or ShowPayMonthsInBetween Then
                    AddPayMonthsToList(Period)
                Else
                    ' Only ByPayMonth adds a month. Any other period leaves the list empty, yet
                    ' the flag below still marks it as created.
                    Select Case Period
                        Case PeriodEnum.ByPayMonth

                            ' The month is re-padded to two digits, so month 3 of year Y is stored
                            ' as "03/Y". CheckPayMonth is not called here, so a value shorter than
                            ' seven characters or with a non-numeric month throws.
                            Dim PayMonthInt As Integer = CInt(PayMonth.Substring(0, 2))

                            ConsideredPayrollMonths.Add(PayMonthInt.ToString().PadLeft(2, "0"c) & "/" & PayMonth.Substring(3, 4).ToString)

                    End Select
                    _PayMonthListCreated = True
                End If
            End If

        End Sub

        ''' <summary>
        ''' A valid single PayMonth takes precedence and yields January through that month of its
        ''' year. For example, "04/Y" gives 01/Y to 04/Y. Otherwise a valid From/To pair yields
        ''' every month between them, across years.
        ''' </summary>
        Public Sub AddPayMonthsToList(Period As PeriodEnum)





            If _PayMonthListCreated Then
                Exit Sub
            End If

            Dim startingMonth As Integer
            Dim endingMonth As Integer

            Dim startingYear As Integer
            Dim endingYear As Integer

            Dim YearList = New List(Of Integer)()


            Select Case Period

                Case PeriodEnum.ByPayMonth


                    ' When neither the single month nor both range ends pass CheckPayMonth,
                    ' YearList stays empty. Nothing is added, but the flag is still set at the
                    ' end.
                    If CheckPayMonth(PayMonth) Then
                        startingMonth = 1
                        endingMonth = CInt(PayMonth.Substring(0, 2))
                        YearList.Add(CInt(PayMonth.Substring(3, 4)))
                    ElseIf CheckPayMonth(FromPayMonth) And CheckPayMonth(ToPayMonth) Then
                        startingMonth = CInt(FromPayMonth.Substring(0, 2))
                        endingMonth = CInt(ToPayMonth.Substring(0, 2))

                        startingYear = CInt(FromPayMonth.Substring(3, 4))
                        endingYear = CInt(ToPayMonth.Substring(3, 4))

                        ' If the To year is earlier than the From year, yearCount is negative and
                        ' no year is added.
                        Dim yearCount = endingYear - startingYear

                        For index = 0 To yearCount
                            YearList.Add(startingYear + index)
                        Next
                    End If


            End Select

            ' Bounds per year: a lone year runs from the start to the end month, the first of
            ' several from the start month to 12, middle years from 1 to 12, and the last from 1
            ' to the end month. For example, "11/Y" to "02/Y+1" gives 11/Y, 12/Y, 01/Y+1, 02/Y+1.
            ' A same-year range whose start month is after its end month adds nothing.
            For index = 0 To YearList.Count - 1

                Dim maxMonth As Integer
                Dim minMonth As Integer

                If YearList.Count = 1 Then
                    minMonth = startingMonth
                    maxMonth = endingMonth
                ElseIf index = 0 And YearList.Count <> 1 Then
                    minMonth = startingMonth
                    maxMonth = 12
                ElseIf index <> YearList.Count - 1 Then
                    minMonth = 1
                    maxMonth = 12
                ElseIf index = YearList.Count - 1 Then
                    minMonth = 1
                    maxMonth = endingMonth
                End If

                For nestedIndex = minMonth To maxMonth
                    ' Entries take the same two-digit-month, slash, four-digit-year shape as in
                    ' CreatePayMonthList, so Contains comparisons against payroll PayMonth values
                    ' depend on it.
                    ConsideredPayrollMonths.Add(nestedIndex.ToString.PadLeft(2, "0"c) + "/" + YearList(index).ToString())
                Next

            Next

            _PayMonthListCreated = True

        End Sub

        ''' <summary>
        ''' The parameter hides the PayMonth property inside this function. The result is True only
        ''' for a seven-character value with "/" at index 2 whose first two and last four characters
        ''' both parse as integers.
        ''' </summary>
        Public Function CheckPayMonth(PayMonth As String) As Boolean
            'dependent on pay month format displayed in lookup helpers

            Const payMonthSlash As String = "/"
            Const length As String = "7"
            Dim payMonthFromIndex As Integer
            Dim payMonthToIndex As Integer

            If String.IsNullOrEmpty(PayMonth) OrElse PayMonth.Length <> length OrElse PayMonth.ElementAt(2) <> payMonthSlash OrElse (Not Integer.TryParse(PayMonth.Substring(0, 2), payMonthFromIndex) OrElse Not Integer.TryParse(PayMonth.Substring(3, 4), payMonthToIndex)) Then
                Return False
            Else
                Return True
            End If

        End Function

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum

            Get
                Return FilterModeEnum.Payroll
            End Get

        End Property




        ''' <summary>
        ''' Reading EmployeeStatusList triggers its lazy load, so this is False when the helper
        ''' failed or returned no statuses.
        ''' </summary>
        Private ReadOnly Property ConsiderEmployeeStatus() As Boolean
            Get
                Return EmployeeStatusList IsNot Nothing AndAlso EmployeeStatusList.Count > 0
            End Get
        End Property
        ''' <summary>
        ''' This is Nothing until either status property loads the list. Both properties fill this
        ''' field and _EmployeeStatusList together, so whichever is read first loads them once.
        ''' </summary>
        Dim _ApplyEmployeeStatus As Boolean?


        ''' <summary>
        ''' The status filter applies unless the list has exactly two entries. Any exception from
        ''' the helper, including a Nothing list failing on Count, yields False and is cached.
        ''' </summary>
        Private ReadOnly Property ApplyEmployeeStatus As Boolean
            Get
                If Not _ApplyEmployeeStatus.HasValue Then
                    Try
                        _EmployeeStatusList = Helper.GetEmployeeStatus(FilterCriteiraObj)
                        _ApplyEmployeeStatus = _EmployeeStatusList.Count <> 2
                    Catch ex As Exception
                        _ApplyEmployeeStatus = False
                    End Try
                End If
                Return _ApplyEmployeeStatus
            End Get
        End Property

        Dim _EmployeeStatusList As List(Of String)


        ''' <summary>
        ''' Uses the same one-time load as ApplyEmployeeStatus, so the list may be Nothing after a
        ''' failed load.
        ''' </summary>
        Private ReadOnly Property EmployeeStatusList As List(Of String)
            Get
                If Not _ApplyEmployeeStatus.HasValue Then
                    Try
                        _EmployeeStatusList = Helper.GetEmployeeStatus(FilterCriteiraObj)
                        _ApplyEmployeeStatus = _EmployeeStatusList.Count <> 2
                    Catch ex As Exception
                        _ApplyEmployeeStatus = False
                    End Try
                End If

                Return _EmployeeStatusList
            End Get
        End Property



        Private Function GetOccupationsFilter() As IQueryable(Of OccupationFilterView)

            Dim EmployeeFilter = FilterCriteiraObj.MultiSelectionList.FirstOrDefault(Function(x) x.Type = MultiSelectionArrays.Occupations)

            Dim OccupationFilter As IQueryable(Of OccupationFilterView) = Nothing

            If EmployeeFilter IsNot Nothing Then

                Dim employeeNumbers = EmployeeFilter.Value
            End If

            Return OccupationFilter
        End Function

        ''' <summary>
        ''' The employee source is chosen by DesignView and then inner-joined with employee types on
        ''' cluster, property and type code to add CanViewSalaries. Employees with no matching type
        ''' row are dropped. Nothing runs until the query is enumerated.
        ''' </summary>
        Public Function GetFilterEmployeeTypesView() As IQueryable(Of FilterView)

            Dim result As IQueryable(Of FilterView) = Nothing
            Dim EmployeeFilterView As IQueryable(Of EmployeeFilterView) = Nothing

            If DesignView Then

                EmployeeFilterView = GetEmployeesFilterDesignView()
            Else
                EmployeeFilterView = GetEmployeesFilter(True)
            End If

            Dim EmployeeTypesFilterView = GetEmployeeTypesFilter()

            result = From Employee In EmployeeFilterView
                     Join EmployeeType In EmployeeTypesFilterView
                         On New With {Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeTypeCode} Equals New With {EmployeeType.ClusterCode, EmployeeType.PropertyCode, EmployeeType.EmployeeTypeCode}
                     Select New FilterView With {
                         .ClusterCode = Employee.ClusterCode,
                         .PropertyCode = Employee.PropertyCode,
                         .CanViewSalaries = EmployeeType.CanViewSalaries,
                         .PayMonth = Employee.PayMonth,
                         .EmployeeNumber = Employee.EmployeeNumber,
                         .EmployeeTypeCode = Employee.EmployeeTypeCode,
                         .UnitID = Employee.UnitID,
                         .OccupationCode = Employee.OccupationCode
                         }

            Return result
        End Function

        ''' <summary>
        ''' ConsideredPayrollMonths must be filled first, because with an empty list the Contains
        ''' filter matches no row.
        ''' </summary>
        Private Function GetEmployeesFilterDesignView() As IQueryable(Of EmployeeFilterView)


            Dim employeesFilter As IQueryable(Of EmployeeFilterView)

            employeesFilter = Nothing

            'select all employees
            Dim temp = From MonthlyPayroll In FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths)
                       Select MonthlyPayroll


            ' Restricts the helper's result again to this cluster, property and the considered
            ' months.
            temp = From MonthlyPayroll In temp
                   Where ((MonthlyPayroll.ClusterCode = ClusterCode AndAlso MonthlyPayroll.PropertyCode = PropertyCode) And
                       ConsideredPayrollMonths.Contains(MonthlyPayroll.PayMonth))

            ' With no ordering, which rows make up the capped sample is left to the data source.
            employeesFilter = temp.Select(Function(MonthlyPayroll) New EmployeeFilterView With {
                                              .ClusterCode = MonthlyPayroll.ClusterCode,
                                              .PropertyCode = MonthlyPayroll.PropertyCode,
                                              .PayMonth = MonthlyPayroll.PayMonth,
                                              .EmployeeNumber = MonthlyPayroll.EmployeeNumber,
                                              .EmployeeTypeCode = MonthlyPayroll.EmployeeTypeCode,
                                              .UnitID = MonthlyPayroll.UnitID.Value,
                                              .OccupationCode = MonthlyPayroll.OccupationCode
                                              }).Take(NumberOfRecordInDesignView)

            Return employeesFilter
        End Function

    End Class

End Namespace
