' Report data-source bases. Base builds its data object lazily and names it after the object's
' first generic type argument. Daltedex adds the session values read from CommonVeriables, the
' data context and lexicon, and HR/ST/PR/TK helpers created on demand. MonthlyPayroll turns the
' filter, or in design view the last payroll month, into "MM/yyyy" month lists. Timekeeping turns
' them into a date range. WFRequest loads the requests whose IDs it was given. Relation describes
' the parent/child key columns that link two data sources.
Imports System.Runtime.CompilerServices
Imports Raldano.Daltedex.Business.Reports.Views
Imports Raldano.Daltedex.Business.Reports
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Business.TK
Imports System.Data.Entity
Imports Raldano.Daltedex.Persistence.Common
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Resources
Namespace Daltedex.Business.Reports.CustomReport.DataSource.Base
    Public MustInherit Class Base
        ''' <summary>
        ''' Nothing means the source has not been built yet. If GetDataSource returns Nothing, it is
        ''' called again on the next access.
        ''' </summary>
        Private _DataSource As Object
        Public MustOverride Function GetDataSource() As Object


        Public ReadOnly Property DataSource As Object
            Get
                If _DataSource Is Nothing Then
                    _DataSource = GetDataSource()
                End If
                Return _DataSource
            End Get
        End Property
        ''' <summary>
        ''' A generic source such as List(Of Employee) gives "Employee". A non-generic source gives
        ''' its ToString(). DataSource must not be Nothing here.
        ''' </summary>
        Public ReadOnly Property DataSourceName As String
            Get
                If DataSource.[GetType]().GetGenericArguments().Length = 0 Then
                    Return DataSource.ToString()
                End If
                ' Only the first type argument counts, so a source with two arguments is named
                ' after the first one.
                Return DataSource.[GetType]().GetGenericArguments()(0).Name
            End Get
        End Property

    End Class


    Public MustInherit Class Daltedex
        Inherits Base
        Implements ICommonVeriables

        ''' <summary>
        ''' The constructor replaces this default with the instance it is given. Every session
        ''' property below reads from that instance.
        ''' </summary>
        Public CommonVeriables As CommonVeriables = New CommonVeriables
        Protected DataContext As DaltedexEntities
        Protected Lexicon As Lexicon
        Private _FilterView As IQueryable(Of FilterView)
        ''' <summary>
        ''' Backs the settable EmployeeNameMode, not the EmployeeNamesMode read from
        ''' CommonVeriables. It holds the enum's zero value until it is set.
        ''' </summary>
        Private _EmployeeNamesMode As Constants.EmployeeNamesModeEnum
        Public ReadOnly Property ClusterCode As String Implements ICommonVeriables.ClusterCode
            Get
                Return CommonVeriables.ClusterCode
            End Get
        End Property
        Public ReadOnly Property DisplayAlternateNames As Boolean Implements ICommonVeriables.DisplayAlternateNames
            Get
                Return CommonVeriables.DisplayAlternateNames
            End Get
        End Property
        Public ReadOnly Property EmployeeNamesMode As Constants.EmployeeNamesModeEnum Implements ICommonVeriables.EmployeeNamesMode
            Get
                Return CommonVeriables.EmployeeNamesMode
            End Get
        End Property
        Public ReadOnly Property PropertyCode As String Implements ICommonVeriables.PropertyCode
            Get
                Return CommonVeriables.PropertyCode
            End Get
        End Property
        Public ReadOnly Property SessionID As String Implements ICommonVeriables.SessionID
            Get
                Return CommonVeriables.SessionID
            End Get
        End Property
        Public ReadOnly Property UserID As Integer Implements ICommonVeriables.UserID
            Get
                Return CommonVeriables.UserID
            End Get
        End Property
        ''' <summary>
        ''' Exposes the interface's EmployeeNumber under a different name.
        ''' </summary>
        Public ReadOnly Property SessionEmployeeNumber As String Implements ICommonVeriables.EmployeeNumber
            Get
                Return CommonVeriables.EmployeeNumber
            End Get
        End Property

        ''' <summary>
        ''' Nothing until a caller sets it. It is handed unchanged to every employee helper.
        ''' </summary>
        Public Property FilterView As IQueryable(Of FilterView)
            Get
                Return _FilterView
            End Get
            Set(value As IQueryable(Of FilterView))
                _FilterView = value
            End Set
        End Property
        Public Property EmployeeNameMode As Constants.EmployeeNamesModeEnum
            Get
                Return _EmployeeNamesMode
            End Get
            Set(value As Constants.EmployeeNamesModeEnum)
                _EmployeeNamesMode = value
            End Set
        End Property

        ''' <summary>
        ''' Builds a new helper on each call from the current values. The mode used is the settable
        ''' EmployeeNameMode, not the session's EmployeeNamesMode.
        ''' </summary>
        Public Function GetEmployeeHelperClass(Of T)(ByRef Employees As List(Of T)) As EmployeeHelperClass(Of T)
            Return New EmployeeHelperClass(Of T)(DataContext, Employees, ClusterCode, PropertyCode, DisplayAlternateNames, EmployeeNameMode, FilterView)
        End Function
        Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables,
                ByRef LexiconParameter As Lexicon)
            Me.CommonVeriables = CommonVeriablesParameter
            DataContext = DataContextParameter
            Lexicon = LexiconParameter

        End Sub

        ''' <summary>
        ''' Each module helper is created on first access, shares this instance's DataContext and is
        ''' then reused.
        ''' </summary>
        Private _HR As HR.HR
        Public ReadOnly Property HR As HR.HR
            Get
                If _HR Is Nothing Then _HR = New HR.HR(DataContext)
                Return _HR
            End Get
        End Property

        Private _ST As ST.ST
        Public ReadOnly Property ST As ST.ST
            Get
                If _ST Is Nothing Then _ST = New ST.ST(DataContext)
                Return _ST
            End Get
        End Property

        Private _PR As PR.PR
        Public ReadOnly Property PR As PR.PR
            Get
                If _PR Is Nothing Then _PR = New PR.PR(DataContext)
                Return _PR
            End Get
        End Property

        Private _TK As TK.TK
        Public ReadOnly Property TK As TK.TK
            Get
                If _TK Is Nothing Then _TK = New TK.TK(DataContext)
                Return _TK
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Payroll data source that builds ConsideredPayrollMonths, the list of "MM/yyyy" months a
    ''' report covers, from the filter criteria or from the latest payroll month in design view.
    ''' </summary>
    Public MustInherit Class MonthlyPayroll
        Inherits Daltedex
        ''' <summary>
        ''' Once this is True, both list-building methods return at once. ClearPayMonthList resets
        ''' only this flag, and the list itself is emptied on the next CreatePayMonthList.
        ''' </summary>
        Private _PayMonthListCreated As Boolean
        Protected ConsideredPayrollMonths As New List(Of String)
        Private _DesginView As Boolean
        Private _FilterCriteiraObj As FilterCriteira
        ''' <summary>
        ''' The three month fields are stored as Object and stay Nothing until their properties are
        ''' first read, then hold the string.
        ''' </summary>
        Private _PayMonth As Object
        Private _FromPayMonth As Object
        Private _ToPayMonth As Object
        Public ReadOnly Property DesginView As Boolean
            Get
                Return _DesginView
            End Get
        End Property
        Public ReadOnly Property FilterCriteiraObj As FilterCriteira
            Get
                Return _FilterCriteiraObj
            End Get
        End Property
        ''' <summary>
        ''' A subclass that returns True makes CreatePayMonthList always take the range path,
        ''' whatever the filter's YTD value.
        ''' </summary>
        Public Overridable ReadOnly Property YTDBehavior As Boolean
            Get
                Return False
            End Get
        End Property

        Public Sub ClearPayMonthList()
            _PayMonthListCreated = False
        End Sub
        ''' <summary>
        ''' Fills the list once. Design view gives just the latest payroll month. YTD gives a range.
        ''' Otherwise only ByPayMonth adds the single PayMonth.
        ''' </summary>
        Public Sub CreatePayMonthList(ByVal Period As PeriodEnum)

            If _PayMonthListCreated Then
                Return
            End If

            ConsideredPayrollMonths.Clear()

            If DesginView Then
                ConsideredPayrollMonths.Add(DataContext.GetPayRollMonthDS(ClusterCode, PropertyCode).Last().PayMonth)
                _PayMonthListCreated = True
                Return
            End If

            ' Or evaluates both sides, so YTD (and with it the filter) is read even when
            ' YTDBehavior is True.
            If YTDBehavior Or YTD Then
                AddPayMonthsToList(Period)
            Else
                Select Case Period
                    Case PeriodEnum.ByPayMonth
                        ' Rebuilds the month with two digits: "03/2021" gives CInt("03") = 3,
                        ' which becomes "03/2021". PayMonth must be at least 7 characters long.
                        ConsideredPayrollMonths.Add(CInt(PayMonth.Substring(0, 2)).ToString().PadLeft(2, "0"c) & "/" & PayMonth.Substring(3, 4).ToString())
                End Select
            End If
            ' The flag is set even if no month was added, for example with a Period other than
            ' ByPayMonth.
            _PayMonthListCreated = True
        End Sub
        Public Sub AddPayMonthsToList(ByVal Period As PeriodEnum)

            If _PayMonthListCreated Then
                Return
            End If

            Dim ConsideredPayrollMonthsYears As New List(Of Integer)
            Dim FromM As Integer, ToM As Integer, FromY As Integer, ToY As Integer, Diff As Integer, FromMonth As Integer, ToMonth As Integer, z As Integer

            Select Case Period
                Case PeriodEnum.ByPayMonth
                    ' A valid single PayMonth gives year-to-date: "04/2021" produces 01/2021
                    ' through 04/2021.
                    If CheckPayMonth(PayMonth) Then
                        FromM = 1
                        ' Relies on implicit conversion of the month text to Integer.
                        ToM = PayMonth.Substring(0, 2)
                        ConsideredPayrollMonthsYears.Add(PayMonth.Substring(3, 4))
                    ElseIf CheckPayMonth(FromPayMonth) And CheckPayMonth(ToPayMonth) Then
                        FromM = FromPayMonth.Substring(0, 2)
                        ToM = ToPayMonth.Substring(0, 2)

                        FromY = FromPayMonth.Substring(3, 4)
                        ToY = ToPayMonth.Substring(3, 4)

                        ' If ToY is before FromY, Diff is negative, no year is added and the list
                        ' stays empty.
                        Diff = (ToY - FromY)
                        For i As Integer = 0 To Diff
                            ConsideredPayrollMonthsYears.Add(FromY + i)
                        Next
                    End If
            End Select

            ' The first year runs from FromM to 12, middle years from 1 to 12, the last year from
            ' 1 to ToM, and a single year from FromM to ToM. For example, 11/2020 to 02/2022 gives
            ' 2 + 12 + 2 = 16 months. A single year with FromM > ToM adds nothing.
            For j As Integer = 0 To ConsideredPayrollMonthsYears.Count - 1
                If ConsideredPayrollMonthsYears.Count = 1 Then
                    FromMonth = FromM
                    ToMonth = ToM
                ElseIf ((j = 0) And (ConsideredPayrollMonthsYears.Count <> 1)) Then
                    FromMonth = FromM
                    ToMonth = 12
                ElseIf (j <> ConsideredPayrollMonthsYears.Count - 1) Then
                    FromMonth = 1
                    ToMonth = 12
                ElseIf (j = ConsideredPayrollMonthsYears.Count - 1) Then
                    FromMonth = 1
                    ToMonth = ToM
                End If
                For z = FromMonth To ToMonth
                    ConsideredPayrollMonths.Add(z.ToString().PadLeft(2, "0"c) & "/" & ConsideredPayrollMonthsYears(j).ToString())
                Next
            Next

            _PayMonthListCreated = True
        End Sub

        ''' <summary>
        ''' Checks format only: 7 characters, "/" at index 2, and numeric month and year parts. The
        ''' month's range is not checked. The parameter hides the PayMonth property inside this
        ''' method.
        ''' </summary>
        Public Function CheckPayMonth(ByVal PayMonth As String) As Boolean

            ' OrElse stops at the first failing test, so a null or short string never reaches
            ' ElementAt or Substring.
            If ((String.IsNullOrEmpty(PayMonth)) OrElse (Not (PayMonth.Length = "7")) OrElse Not (PayMonth.ElementAt(2) = "/") OrElse Not (Integer.TryParse(PayMonth.Substring(0, 2), 0)) OrElse Not (Integer.TryParse(PayMonth.Substring(3, 4), 0))) Then
                Return False
            End If

            Return True
        End Function
        Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter)
            _DesginView = DesginViewParameter
            _FilterCriteiraObj = FilterCriteiraObjParameter
        End Sub

        ''' <summary>
        ''' The same four columns as Relation.GetMonthlyPayrollKeyColumns. A new array is returned
        ''' on each call.
        ''' </summary>
        Public Shared Function GetMonthlyEmployeeKeyColumns() As String()
            Return New String(3) {"ClusterCode", "PropertyCode", "EmployeeNumber", "PayMonth"}
        End Function
        ''' <summary>
        ''' Worked out once, then cached. In design view it is the last payroll month, otherwise it
        ''' comes from the filter.
        ''' </summary>
        Public ReadOnly Property PayMonth As String
            Get
                If _PayMonth Is Nothing Then
                    If DesginView Then
                        _PayMonth = DataContext.GetPayRollMonthDS(ClusterCode, PropertyCode).Last().PayMonth
                    Else
                        _PayMonth = GetPayMonth(FilterCriteiraObj)
                    End If
                End If
                Return _PayMonth
            End Get: End Property
        ''' <summary>
        ''' The pay month ("MM/yyyy") before PayMonth: 01/2020 gives 12/2019.
        ''' </summary>
        Public ReadOnly Property GetPreviousPayMonth As String
            Get
                ' PayMonth must be in "MM/yyyy" form, otherwise ParseExact throws.
                Return Date.ParseExact("01/" & PayMonth, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture).AddMonths(-1).ToString("MM/yyyy", Globalization.CultureInfo.InvariantCulture)
            End Get
        End Property
        ''' <summary>
        ''' In design view, FromPayMonth, ToPayMonth and PayMonth all resolve to the same latest
        ''' payroll month.
        ''' </summary>
        Public ReadOnly Property FromPayMonth As String
            Get
                If _FromPayMonth Is Nothing Then
                    If DesginView Then
                        _FromPayMonth = DataContext.GetPayRollMonthDS(ClusterCode, PropertyCode).Last().PayMonth
                    Else
                        _FromPayMonth = GetFromPayMonth(FilterCriteiraObj)
                    End If
                End If
                Return _FromPayMonth
            End Get: End Property
        Public ReadOnly Property ToPayMonth As String
            Get
                If _ToPayMonth Is Nothing Then
                    If DesginView Then
                        _ToPayMonth = DataContext.GetPayRollMonthDS(ClusterCode, PropertyCode).Last().PayMonth
                    Else
                        _ToPayMonth = GetToPayMonth(FilterCriteiraObj)
                    End If
                End If
                Return _ToPayMonth
            End Get: End Property

        ''' <summary>
        ''' Not cached: the filter is read again on each access.
        ''' </summary>
        Public ReadOnly Property YTD As Boolean
            Get
                Return GetYTD(FilterCriteiraObj)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Links a parent and a child data source through column arrays that are matched by position.
    ''' </summary>
    Public NotInheritable Class Relation
        Public Property ParentName As String
        Public Property ParentColumns As String()

        ' relation between source datasource and data detail datasource
        Public Property ChildName As String
        Public Property ChildColumns As String()
        Public Property AlternateName As String
        ''' <summary>
        ''' If AlternateName is empty, ParentName "Employee" and ChildName "Payroll" give
        ''' "Employee_Payroll_Relation".
        ''' </summary>
        Public ReadOnly Property Name As String
            Get
                If String.IsNullOrEmpty(AlternateName) Then
                    Return String.Format("{0}_{1}_Relation", ParentName, ChildName)
                End If
                Return AlternateName
            End Get
        End Property

        ''' <summary>
        ''' Each of these returns a new array, so a caller can change its copy without affecting the
        ''' others.
        ''' </summary>
        Public Shared Function GetPropertyKeyColumns() As String()
            Return New String(1) {"ClusterCode", "PropertyCode"}
        End Function

        Public Shared Function GetWFRequestKeyColumns() As String()
            Return New String(2) {"ClusterCode", "PropertyCode", "RequestID"}
        End Function
        Public Shared Function GetEmployeeKeyColumns() As String()
            Return New String(2) {"ClusterCode", "PropertyCode", "EmployeeNumber"}
        End Function
        Public Shared Function GetMonthlyPayrollKeyColumns() As String()
            Return New String(3) {"ClusterCode", "PropertyCode", "EmployeeNumber", "PayMonth"}
        End Function
    End Class

    ''' <summary>
    ''' Timekeeping data source: gives the pay month and a date range, taken from the payroll month
    ''' in design view or from the filter otherwise.
    ''' </summary>
    Public MustInherit Class Timekeeping
        Inherits Daltedex
        Private _DesginView As Boolean
        Private _FilterCriteiraObj As FilterCriteira
        Private _PayMonth As Object
        Private _FromDate As Nullable(Of DateTime)
        Private _ToDate As Nullable(Of DateTime)
        Public ReadOnly Property DesginView As Boolean
            Get
                Return _DesginView
            End Get
        End Property
        Public ReadOnly Property FilterCriteiraObj As FilterCriteira
            Get
                Return _FilterCriteiraObj
            End Get
        End Property
        Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter)
            _DesginView = DesginViewParameter
            _FilterCriteiraObj = FilterCriteiraObjParameter
        End Sub


        Public ReadOnly Property PayMonth As String
            Get
                If _PayMonth Is Nothing Then
                    If DesginView Then
                        _PayMonth = DataContext.GetPayRollMonthDS(ClusterCode, PropertyCode).Last().PayMonth
                    Else
                        _PayMonth = GetPayMonth(FilterCriteiraObj)
                    End If

                End If
                Return _PayMonth
            End Get: End Property

        ''' <summary>
        ''' Worked out again on every read. In design view it is the FirstDate of the PayMonth
        ''' payroll month, otherwise the filter's value, which may be Nothing.
        ''' </summary>
        Public ReadOnly Property FromDate As Nullable(Of DateTime)
            Get
                If DesginView Then
                    _FromDate = PR.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth).FirstDate
                Else
                    _FromDate = GetFromDate(FilterCriteiraObj)
                End If

                Return _FromDate
            End Get: End Property

        Public ReadOnly Property ToDate As Nullable(Of DateTime)
            Get
                If DesginView Then
                    ' In design view the range ends at the same payroll month's EndDate.
                    _ToDate = PR.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth).EndDate
                Else
                    _ToDate = GetToDate(FilterCriteiraObj)
                End If

                Return _ToDate
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Workflow-request data source built from a list of request IDs given at construction.
    ''' </summary>
    Public MustInherit Class WFRequest
        Inherits Daltedex

        Private _RequestIDList As List(Of Int64)
        Private _WFRequestEntities As List(Of Entities.WFRequest)
        Public ReadOnly Property RequestIDList As List(Of Int64)
            Get
                Return _RequestIDList
            End Get
        End Property
        Public ReadOnly Property WFRequestEntities As List(Of Entities.WFRequest)
            Get
                If _WFRequestEntities Is Nothing Then
                    ' Requests of the current property whose ID is in RequestIDList; an empty list
                    ' (or none) gives no rows. Loaded once, then cached.
                    Dim Ids = If(_RequestIDList, New List(Of Int64))
                    _WFRequestEntities = DataContext.GetRequestsByPropertyCode(ClusterCode, PropertyCode).Where(Function(R) Ids.Contains(R.RequestID)).ToList()
                End If
                Return _WFRequestEntities
            End Get
        End Property

        Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables,
                ByRef LexiconParameter As Lexicon, ByVal RequestIDListParameter As List(Of Int64))
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter)

            ' Keeps the caller's list instance, so changes the caller makes before
            ' WFRequestEntities is first read are seen.
            _RequestIDList = RequestIDListParameter

        End Sub

    End Class
End Namespace
