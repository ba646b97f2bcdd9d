' Bayan copy of the Daltedex report file Daltedex/Business/Reports/TimeKeepingBase.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
Partial Public MustInherit Class TimeKeepingBase
    Inherits BayanReportBase
    ''' <summary>
    ''' All three constructors pass their arguments straight to BayanReportBase without further
    ''' setup.
    ''' </summary>
    Public Sub New(ByVal pmEFConnStr As String)
        MyBase.New(pmEFConnStr)
    End Sub
    Public Sub New(ByVal pmEFConnStr As String, ByVal SourceParameter As SourceEnum)
        MyBase.New(pmEFConnStr, SourceParameter)
    End Sub
    Public Sub New(ByVal pmDataContext As EntityFramework.BayanEntities)
        MyBase.New(pmDataContext)
    End Sub
    ''' <summary>
    ''' Shadows the base member and caps design-view employee rows at 100 through the Take in
    ''' GetEmployeesFilterDesignView. Subclasses can override it to change the cap.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property NumberOfRecordInDesignView As Integer
        Get
            Return 100
        End Get
    End Property

    ''' <summary>
    ''' Kept as Object so that Nothing means not yet loaded. A non-Nothing value is cached for the
    ''' life of the report object.
    ''' </summary>
    Private _PayMonth As Object
    Public ReadOnly Property PayMonth() As String
        Get
            If _PayMonth Is Nothing Then
                ' In design view the pay month is that of the last row returned by
                ' GetPayRollMonthDS for the current cluster and property. Last throws if that
                ' sequence is empty. Outside design view the value comes from the filter criteria.
                If DesignView = True Then
                    _PayMonth = (GetPayRollMonthDS(DataContext, ClusterCode, PropertyCode).Last()).PayMonth
                Else
                    _PayMonth = GetPayMonth(FilterCriteiraObj)
                End If
            End If
            Return _PayMonth
        End Get
    End Property

    Private _FromDate As Object
    Public ReadOnly Property FromDate() As DateTime?
        Get
            ' If the loader returns Nothing, the cache stays empty and the lookup runs again on
            ' every read.
            If _FromDate Is Nothing Then
                If DesignView = True Then
                    ' In design view, reading FromDate first reads PayMonth, which fills that
                    ' cache too. The date is the payroll month's FirstDate.
                    _FromDate = PR.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth).FirstDate
                Else
                    _FromDate = GetFromDate(FilterCriteiraObj)
                End If
            End If
            Return _FromDate
        End Get
    End Property

    Private _ToDate As Object
    Public ReadOnly Property ToDate() As DateTime?
        Get
            If _ToDate Is Nothing Then
                If DesignView = True Then
                    ' ToDate takes EndDate from the payroll month, not LastDate, while FromDate
                    ' takes FirstDate.
                    _ToDate = PR.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth).EndDate
                Else
                    _ToDate = GetToDate(FilterCriteiraObj)
                End If
            End If
            Return _ToDate
        End Get
    End Property

    Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
        Get
            Return FilterModeEnum.TK
        End Get
    End Property

    ''' <summary>
    ''' True only when the status list exists and has at least one entry. Reading it triggers the
    ''' shared lazy load in EmployeeStatusList.
    ''' </summary>
    Private ReadOnly Property ConsiderEmployeeStatus As Boolean
        Get
            Return EmployeeStatusList IsNot Nothing AndAlso EmployeeStatusList.Count > 0
        End Get
    End Property
    ''' <summary>
    ''' يتم حساب هذ المتغير فقط اذا تم اختيار الحالة الوظيفية للتقرير 
    ''' اذا كان عدد المتغرات لا يساوي ثلاثة معناه انه هناك متغير تحتاج ادراجه في الاستعلام
    ''' </summary>
    Private _ApplyEmployeeStatus As Boolean?
    Private ReadOnly Property ApplyEmployeeStatus As Boolean
        Get
            ' This getter and EmployeeStatusList share one lazy load, keyed on
            ' _ApplyEmployeeStatus, so whichever is read first fills both. If GetEmployeeStatus
            ' throws, or returns Nothing so that Count throws, the flag becomes False and the list
            ' may stay Nothing.
            If _ApplyEmployeeStatus Is Nothing Then
                Try
                    _EmployeeStatusList = GetEmployeeStatus(FilterCriteiraObj)
                    ' Two selected statuses give True and three give False. Zero statuses also
                    ' give True.
                    _ApplyEmployeeStatus = _EmployeeStatusList.Count <> 3
                Catch ex As Exception
                    _ApplyEmployeeStatus = False
                End Try
            End If
            Return _ApplyEmployeeStatus
        End Get
    End Property

    Private _EmployeeStatusList As List(Of String)
    Private ReadOnly Property EmployeeStatusList As List(Of String)
        Get
            If _ApplyEmployeeStatus Is Nothing Then
                Try
                    _EmployeeStatusList = GetEmployeeStatus(FilterCriteiraObj)
                    _ApplyEmployeeStatus = _EmployeeStatusList.Count <> 3
                Catch ex As Exception
                    _ApplyEmployeeStatus = False
                End Try
            End If
            Return _EmployeeStatusList
        End Get
    End Property

    ''' <summary>
    ''' Design-view sample: employees of the current cluster and property, limited to
    ''' NumberOfRecordInDesignView rows. Every row gets an empty PayMonth.
    ''' </summary>
    Private Function GetEmployeesFilterDesignView() As IQueryable(Of EmployeeFilterView)
        ' This local PayMonth hides the class property of the same name, so the rows carry an
        ' empty string rather than the report's pay month.
        Dim PayMonth = ""
        Dim Result As IQueryable(Of EmployeeFilterView) = Nothing
        ' The persistence class holds no resource of its own (the context belongs to the report).
        Dim PR = New Persistence.DBContext.EmployeePrst(DataContext)
            Dim EMployees = PR.GetAll().Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode)
            Result = EMployees.Select(Function(E) New EmployeeFilterView() With _
                 {
                       .ClusterCode = E.ClusterCode,
                       .PropertyCode = E.PropertyCode,
                       .PayMonth = PayMonth,
                       .EmployeeNumber = E.EmployeeNumber,
                       .EmployeeTypeCode = E.EmployeeTypeCode,
                       .UnitID = E.UnitID.Value,
                       .OccupationCode = E.OccupationCode
                }).Take(NumberOfRecordInDesignView)

        Return Result
    End Function
#Region "Users Relation With Bayan"
    ''' <summary>
    ''' Attaches CanViewSalaries from the employee type to each employee row. Design view uses the
    ''' sample query; otherwise rows come from GetEmployeesFilter(True). The join is an inner join,
    ''' so employees whose type has no match are dropped.
    ''' </summary>
    Public Function GetFilterEmployeeTypesView() As IQueryable(Of FilterView)
        Dim Employees As IQueryable(Of EmployeeFilterView) = Nothing
        Dim EmployeeTypes As IQueryable(Of EmployeeTypeFilterView)
        Dim Result As IQueryable(Of FilterView) = Nothing
        If DesignView = True Then
            Employees = GetEmployeesFilterDesignView()
        Else
            Employees = GetEmployeesFilter(True)
        End If

        EmployeeTypes = GetEmployeeTypesFilter()
        ' Both key selectors build anonymous types with the same member names in the same order.
        ' The keys compare equal only when that holds, so renaming or reordering one side breaks
        ' the match.
        Result = Employees.Join(EmployeeTypes, Function(Employee) New With {Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeTypeCode}, Function(EmployeeType) New With {EmployeeType.ClusterCode, EmployeeType.PropertyCode, EmployeeType.EmployeeTypeCode},
                 Function(Employee, EmployeeType) New FilterView() With
                         {
                               .ClusterCode = Employee.ClusterCode,
                .PropertyCode = Employee.PropertyCode,
                                 .CanViewSalaries = EmployeeType.CanViewSalaries,
                                 .PayMonth = Employee.PayMonth,
                                .EmployeeNumber = Employee.EmployeeNumber,
                                 .EmployeeTypeCode = Employee.EmployeeTypeCode,
                                 .UnitID = Employee.UnitID, .OccupationCode = Employee.OccupationCode
                        })
        Return Result
    End Function
#End Region
End Class
End Namespace
