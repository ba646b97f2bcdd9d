' Post-processes a list of report rows of any type T in place, reading and writing their
' properties by name through reflection. The caller constructs it with the data context, the rows,
' and the cluster, property and name-display settings. The caller then sets the Apply flags and
' their field names and calls Execute. Execute first runs Initilize, which loads lookups and
' resolves property metadata once. It then walks each row and applies, in a fixed order, the
' admin-unit hierarchy, the employee name, rate multiplication, a currency format string and
' columns copied from left-join lists.
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports
    Public Class EmployeeHelperClass(Of T)
        ''' <summary>
        ''' Property names looked up on T and on left-join element types by reflection. Any enabled
        ''' feature needs T to expose the matching public properties, or GetProperty returns Nothing
        ''' and the later GetValue or SetValue call fails.
        ''' </summary>
        Private Const ClusterCode As String = "ClusterCode"
        Private Const PropertyCode As String = "PropertyCode"
        Private Const EmployeeNumber As String = "EmployeeNumber"
        Private Const EmployeeName As String = "EmployeeName"


        Private Const UnitID As String = "UnitID"
        Private Const UnitCode As String = "UnitCode"
        Private Const UnitName As String = "UnitName"
        Private Const RecordOrder As String = "RecordOrder"

        Private Const Level1UnitCode As String = "Level1UnitCode"
        Private Const Level1UnitName As String = "Level1UnitName"
        Private Const Level1RecordOrder As String = "Level1RecordOrder"

        Private Const Level2UnitCode As String = "Level2UnitCode"
        Private Const Level2UnitName As String = "Level2UnitName"
        Private Const Level2RecordOrder As String = "Level2RecordOrder"

        Private Const Level3UnitCode As String = "Level3UnitCode"
        Private Const Level3UnitName As String = "Level3UnitName"
        Private Const Level3RecordOrder As String = "Level3RecordOrder"

        Private _DataContext As BayanEntities
        Private _ClusterCode As String
        Private _PropertyCode As String
        Private _DisplayAlternateNames As Boolean
        Private _EmployeeNamesMode As Constants.EmployeeNamesModeEnum
        Private _FilterView As IQueryable(Of FilterView)
        Private _Employees As List(Of T)
        ''' <summary>
        ''' Admin units keyed by unit ID, filled by Initilize only when ApplyThreeLevelView is set.
        ''' Parent lookups also go through this dictionary, so every ancestor that is reached must
        ''' be present.
        ''' </summary>
        Private _ThreeLevelAdminUnits As Dictionary(Of Integer, ReportViews.AdminUnitView)
        Private _EmployeeNames As List(Of ReportViews.EmployeeView)
        ''' <summary>
        ''' Resolved in Initilize from MultiplyByRateMemberList and MultiplyByRateFieldName and
        ''' reused for every row, so each reflection lookup happens once per Execute.
        ''' </summary>
        Private MultiplyByRateMemberPropertyList As List(Of Reflection.PropertyInfo) = Nothing
        Private MultiplyByRate As Reflection.PropertyInfo = Nothing
        Private MemberNeedCurrencyFormatProperty As Reflection.PropertyInfo
        Private CurrencyDecimalsProperty As Reflection.PropertyInfo

        Public Property ApplyThreeLevelView As Boolean
        Public Property ApplyEmployeeName As Boolean
        Public Property ApplyMultiplyByRate As Boolean
        Public Property MultiplyByRateFieldName As String
        Public Property MultiplyByRateMemberList As List(Of String) = New List(Of String)
        Public Property ApplyCurrenyFormat As Boolean
        Public Property CurrencyDecimalsFieldName As String
        Public Property MemberNeedCurrencyFormat As String
        Public Property ApplyLeftJoin As Boolean
        ''' <summary>
        ''' LeftJoinList holds one sequence per join index. LeftJoinColumns names the columns to
        ''' copy, each prefixed with L, the list's index and one separator character, as in
        ''' L0_Amount.
        ''' </summary>
        Public Property LeftJoinList As List(Of IEnumerable) = New List(Of IEnumerable)
        Public Property LeftJoinColumns As List(Of String) = New List(Of String)

        ''' <summary>
        ''' Order matters: GenericLoop relies on the names, units and PropertyInfo fields that
        ''' Initilize sets from the flags, so set the Apply flags and field names before calling
        ''' this.
        ''' </summary>
        Public Sub Execute()
            Initilize()
            GenericLoop()
        End Sub
        Private Sub Initilize()
            If ApplyEmployeeName Then _EmployeeNames = Helper.GetEmployeesName(_DataContext, _ClusterCode, _PropertyCode, _DisplayAlternateNames, _EmployeeNamesMode, _FilterView)
            If ApplyThreeLevelView Then _ThreeLevelAdminUnits = Helper.GetThreeLevelAdminUnits(_DataContext, _ClusterCode, _PropertyCode, _DisplayAlternateNames)
            If ApplyMultiplyByRate Then
                MultiplyByRateMemberPropertyList = New List(Of Reflection.PropertyInfo)
                For Each MemberToMultiplyByName In MultiplyByRateMemberList
                    ' The generic argument of the List(Of T) is T itself; a member name not found
                    ' adds Nothing to the list.
                    MultiplyByRateMemberPropertyList.Add(_Employees.GetType().GetGenericArguments()(0).GetProperty(MemberToMultiplyByName))
                Next
                MultiplyByRate = _Employees.GetType().GetGenericArguments()(0).GetProperty(MultiplyByRateFieldName)
            End If
            If ApplyCurrenyFormat Then
                MemberNeedCurrencyFormatProperty = _Employees.GetType().GetGenericArguments()(0).GetProperty(MemberNeedCurrencyFormat)
                CurrencyDecimalsProperty = _Employees.GetType().GetGenericArguments()(0).GetProperty(CurrencyDecimalsFieldName)
            End If
        End Sub

        Public Sub New(ByRef DataContext As BayanEntities, ByRef Employees As List(Of T), ClusterCode As String, PropertyCode As String, DisplayAlternateNames As Boolean, EmployeeNamesMode As Constants.EmployeeNamesModeEnum, ByRef FilterView As IQueryable(Of FilterView))
            _DataContext = DataContext
            _ClusterCode = ClusterCode
            _PropertyCode = PropertyCode
            _DisplayAlternateNames = DisplayAlternateNames
            _EmployeeNamesMode = EmployeeNamesMode
            _FilterView = FilterView
            _Employees = Employees
        End Sub
        Private Sub GenericLoop()
            For Each Employee In _Employees
                ' Steps run in this order for every row, so a left-join column with the same name
                ' as a field written earlier overwrites it.
                If ApplyThreeLevelView Then ApplyThreeLevelViewOnEmployee(Employee)
                If ApplyEmployeeName Then FillEmployeeName(Employee)
                If ApplyMultiplyByRate Then
                    For Each Member As Reflection.PropertyInfo In MultiplyByRateMemberPropertyList
                        ' Late-bound multiply of each listed member by the row's own rate: an
                        ' amount of 120 with a rate of 3.75 becomes 450. The result is written
                        ' back, so calling Execute twice multiplies twice.
                        Member.SetValue(Employee, Member.GetValue(Employee) * CDec(MultiplyByRate.GetValue(Employee)))
                    Next

                End If
                If ApplyCurrenyFormat Then
                    ' Builds a .NET numeric format string from the row's decimal count: a count of
                    ' 2 repeats "0" twice, giving "#,##0.00", which formats 1234.5 as 1,234.50.
                    MemberNeedCurrencyFormatProperty.SetValue(Employee, "#,##0." & (String.Join("", Enumerable.Repeat("0", CurrencyDecimalsProperty.GetValue(Employee)).ToArray())))
                End If
                If ApplyLeftJoin Then
                    FillLeftJoinFields(Employee)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Copies selected columns from each left-join list into the row when cluster code,
        ''' property code and employee number all match. It needs no state from Initilize and
        ''' resolves the key properties again on every call.
        ''' </summary>
        Public Sub FillLeftJoinFields(Employee As T)
            Dim __cluster As Reflection.PropertyInfo = GetType(T).GetProperty(ClusterCode)
            Dim __property As Reflection.PropertyInfo = GetType(T).GetProperty(PropertyCode)
            Dim __empno As Reflection.PropertyInfo = GetType(T).GetProperty(EmployeeNumber)

            For i As Integer = 0 To LeftJoinList.Count - 1

                Dim __HashCodes As New List(Of String)

                For Each Str As String In LeftJoinColumns
                    ' Picks the columns for join index i and strips the prefix. For i = 1,
                    ' "L1_Salary" passes: it starts with L1, position 2 holds '_', which is not a
                    ' digit, and Substring(3) gives "Salary". For i = 1, "L10_Bonus" is rejected
                    ' because position 2 holds '0', so index 10's columns do not leak into index
                    ' 1.
                    If Str.StartsWith("L" & i.ToString) AndAlso Str.Length > i.ToString.Length + 1 AndAlso Not Char.IsDigit(Str(i.ToString.Length + 1)) Then
                        __HashCodes.Add(Str.Substring(i.ToString.Length + 2))
                    End If
                Next

                ' The element type is read from the list's runtime generic argument, so each entry
                ' in LeftJoinList must be a generic collection such as List(Of X) whose first type
                ' argument is the element type.
                Dim ObjType As Type = LeftJoinList(i).GetType.GetGenericArguments()(0)
                Dim __cluster_1 As Reflection.PropertyInfo = ObjType.GetProperty(ClusterCode)

                Dim __property_1 As Reflection.PropertyInfo = ObjType.GetProperty(PropertyCode)

                Dim __empno_1 As Reflection.PropertyInfo = ObjType.GetProperty(EmployeeNumber)

                For Each Obj In LeftJoinList(i)
                    ' Every matching object is applied in turn, so with several matches the last
                    ' one's values remain. The key comparisons are late-bound equality on Object
                    ' values.
                    If __cluster.GetValue(Employee) = __cluster_1.GetValue(Obj) Then
                        If __property.GetValue(Employee) = __property_1.GetValue(Obj) Then
                            If __empno.GetValue(Employee) = __empno_1.GetValue(Obj) Then
                                For Each Str_ In __HashCodes
                                    ' Source and target properties share the stripped column name,
                                    ' so both types must declare it.
                                    Employee.GetType.GetProperty(Str_).SetValue(Employee, ObjType.GetProperty(Str_).GetValue(Obj))
                                Next
                            Else
                            End If
                        Else
                        End If
                    Else
                    End If
                Next

            Next
        End Sub

        ''' <summary>
        ''' Reads from the name list that only Initilize loads, so this works only after Initilize
        ''' has run with ApplyEmployeeName set.
        ''' </summary>
        Public Sub FillEmployeeName(Employee As T)
            Dim __cluster As Reflection.PropertyInfo = GetType(T).GetProperty(ClusterCode)
            Dim __property As Reflection.PropertyInfo = GetType(T).GetProperty(PropertyCode)
            Dim __empno As Reflection.PropertyInfo = GetType(T).GetProperty(EmployeeNumber)
            ' SingleOrDefault throws if more than one entry shares all three keys, and returns
            ' Nothing when none does, in which case reading EmployeeName below throws.
            Dim Emp As ReportViews.EmployeeView = _EmployeeNames.SingleOrDefault(Function(E) (__cluster.GetValue(Employee) = E.ClusterCode) AndAlso (__property.GetValue(Employee) = E.PropertyCode) AndAlso (__empno.GetValue(Employee) = E.EmployeeNumber))
            Employee.GetType.GetProperty(EmployeeName).SetValue(Employee, Emp.EmployeeName)
        End Sub
        ''' <summary>
        ''' Writes the row's own unit and up to three hierarchy levels, resolving ancestors through
        ''' _ThreeLevelAdminUnits by ParentUnitID. A unit ID missing from the dictionary throws
        ''' KeyNotFoundException.
        ''' </summary>
        Public Sub ApplyThreeLevelViewOnEmployee(ByRef Employee As T)
            Dim Unit As ReportViews.AdminUnitView = _ThreeLevelAdminUnits(Employee.GetType.GetProperty(UnitID).GetValue(Employee))
            Employee.GetType.GetProperty(UnitCode).SetValue(Employee, Unit.UnitCode)
            Employee.GetType.GetProperty(UnitName).SetValue(Employee, Unit.UnitName)
            Employee.GetType.GetProperty(RecordOrder).SetValue(Employee, Unit.RecordOrder)

            ' Level fields fill top-down: Level1 gets the topmost unit reached, and for levels 1
            ' to 3 the unit itself lands in the slot equal to its own level. A UnitLevel below 1
            ' leaves all Level fields untouched.
            If Unit.UnitLevel = 1 Then
                Employee.GetType.GetProperty(Level1UnitCode).SetValue(Employee, Unit.UnitCode)
                Employee.GetType.GetProperty(Level1UnitName).SetValue(Employee, Unit.UnitName)
                Employee.GetType.GetProperty(Level1RecordOrder).SetValue(Employee, Unit.RecordOrder)

            ElseIf Unit.UnitLevel = 2 Then
                ' For a level 2 unit, one ParentUnitID step reaches the level 1 unit.
                Dim ParentUnit As ReportViews.AdminUnitView = _ThreeLevelAdminUnits(Unit.ParentUnitID)
                Employee.GetType.GetProperty(Level1UnitCode).SetValue(Employee, ParentUnit.UnitCode)
                Employee.GetType.GetProperty(Level1UnitName).SetValue(Employee, ParentUnit.UnitName)
                Employee.GetType.GetProperty(Level1RecordOrder).SetValue(Employee, ParentUnit.RecordOrder)

                Employee.GetType.GetProperty(Level2UnitCode).SetValue(Employee, Unit.UnitCode)
                Employee.GetType.GetProperty(Level2UnitName).SetValue(Employee, Unit.UnitName)
                Employee.GetType.GetProperty(Level2RecordOrder).SetValue(Employee, Unit.RecordOrder)


            ElseIf Unit.UnitLevel = 3 Then
                Dim ParentUnit As ReportViews.AdminUnitView = _ThreeLevelAdminUnits(Unit.ParentUnitID)
                Dim GrandParentUnit As ReportViews.AdminUnitView = _ThreeLevelAdminUnits(ParentUnit.ParentUnitID)

                Employee.GetType.GetProperty(Level1UnitCode).SetValue(Employee, GrandParentUnit.UnitCode)
                Employee.GetType.GetProperty(Level1UnitName).SetValue(Employee, GrandParentUnit.UnitName)
                Employee.GetType.GetProperty(Level1RecordOrder).SetValue(Employee, GrandParentUnit.RecordOrder)


                Employee.GetType.GetProperty(Level2UnitCode).SetValue(Employee, ParentUnit.UnitCode)
                Employee.GetType.GetProperty(Level2UnitName).SetValue(Employee, ParentUnit.UnitName)
                Employee.GetType.GetProperty(Level2RecordOrder).SetValue(Employee, ParentUnit.RecordOrder)

                Employee.GetType.GetProperty(Level3UnitCode).SetValue(Employee, Unit.UnitCode)
                Employee.GetType.GetProperty(Level3UnitName).SetValue(Employee, Unit.UnitName)
                Employee.GetType.GetProperty(Level3RecordOrder).SetValue(Employee, Unit.RecordOrder)

            ElseIf Unit.UnitLevel > 3 Then
                ' Below level 3, the unit's ParentLevelUnit goes into the Level3 slot, and its
                ' parent and grandparent are looked up for Level2 and Level1. For a level 5 unit,
                ' the Level fields therefore show ParentLevelUnit and the two units above it; the
                ' unit itself appears only in UnitCode, UnitName and RecordOrder.
                Dim _3StepsParentUnit As ReportViews.AdminUnitView = Unit.ParentLevelUnit
                Dim ParentUnit As ReportViews.AdminUnitView = _ThreeLevelAdminUnits(_3StepsParentUnit.ParentUnitID)
                Dim GrandParentUnit As ReportViews.AdminUnitView = _ThreeLevelAdminUnits(ParentUnit.ParentUnitID)


                Employee.GetType.GetProperty(Level1UnitCode).SetValue(Employee, GrandParentUnit.UnitCode)
                Employee.GetType.GetProperty(Level1UnitName).SetValue(Employee, GrandParentUnit.UnitName)
                Employee.GetType.GetProperty(Level1RecordOrder).SetValue(Employee, GrandParentUnit.RecordOrder)

                Employee.GetType.GetProperty(Level2UnitCode).SetValue(Employee, ParentUnit.UnitCode)
                Employee.GetType.GetProperty(Level2UnitName).SetValue(Employee, ParentUnit.UnitName)
                Employee.GetType.GetProperty(Level2RecordOrder).SetValue(Employee, ParentUnit.RecordOrder)

                Employee.GetType.GetProperty(Level3UnitCode).SetValue(Employee, _3StepsParentUnit.UnitCode)
                Employee.GetType.GetProperty(Level3UnitName).SetValue(Employee, _3StepsParentUnit.UnitName)
                Employee.GetType.GetProperty(Level3RecordOrder).SetValue(Employee, _3StepsParentUnit.RecordOrder)

            End If

        End Sub

    End Class
End Namespace
