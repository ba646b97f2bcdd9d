Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Base

Namespace Daltedex.Business.Reports


    ''' <summary>
    ''' Implements common methods /Fields for HR Reports
    ''' </summary>
    Partial Public MustInherit Class HRBase
        Inherits DaltedexReportBase

        Dim _PayMonthListCreated As Boolean

        ''' <summary>
        ''' Initialize a new instance of <see cref="HRBase" /> class.
        ''' </summary>
        ''' <param name="pmEFConnStr">The connection string name for EF entities.</param>
        Public Sub New(ByVal pmEFConnStr As String)
            MyBase.New(pmEFConnStr)
        End Sub
        ''' <summary>
        ''' Initialize a new instance of <see cref="HRBase" /> class.
        ''' </summary>
        ''' <param name="pmEFConnStr">The connection string name for EF entities.</param>
        Public Sub New(ByVal pmEFConnStr As String, SourceParameter As SourceEnum)
            MyBase.New(pmEFConnStr, SourceParameter)
        End Sub
        Public Sub New(ByVal pmDataContext As DaltedexEntities)
            MyBase.New(pmDataContext)
        End Sub


        ''' <summary>
        ''' Number of record in design view
        ''' </summary>
        Public Overridable Shadows ReadOnly Property NumberOfRecordInDesignView() As Integer
            Get
                ' Shadows hides the base member, so code holding a DaltedexReportBase reference does
                ' not get this value.
                Return 100
            End Get
        End Property


        ''' <summary>
        ''' Declared as Object so Nothing can mean "not computed yet". If the helper returns no
        ''' date, Nothing is stored again and the lookup repeats on the next read.
        ''' </summary>
        Dim _FromDate As Object
        Public ReadOnly Property FromDate() As Nullable(Of Date)
            Get
                If _FromDate Is Nothing Then
                    ' In design view there is no filter criteria, so the current time stands in.
                    ' FromDate and ToDate are taken at separate moments and can differ by a few
                    ' ticks.
                    If DesignView = True Then
                        _FromDate = Date.Now
                    Else
                        _FromDate = Helper.GetFromDate(FilterCriteiraObj)
                    End If
                End If
                Return _FromDate
            End Get
        End Property
        Dim _ToDate As Object
        Public ReadOnly Property ToDate() As Nullable(Of Date)
            Get
                If _ToDate Is Nothing Then
                    If DesignView = True Then
                        _ToDate = Date.Now
                    Else
                        _ToDate = Helper.GetToDate(FilterCriteiraObj)
                    End If
                End If
                Return _ToDate
            End Get
        End Property


        Dim _UseMultiCurrency As Nullable(Of Boolean)
        Public ReadOnly Property UseMultiCurrency() As Boolean
            Get
                ' Nullable keeps a False result cached, so the payroll setup is read at most once
                ' per report instance.
                If _UseMultiCurrency Is Nothing Then
                    _UseMultiCurrency = ST.GetPayrollSetup(ClusterCode, PropertyCode).UseMutiCurrency
                End If
                Return _UseMultiCurrency
            End Get
        End Property


        ''' <summary>
        ''' Gets the <see cref="FilterModeEnum" /> Value indicates how we should filter the data.
        ''' </summary>
        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Dim _ApplyEmployeeStatus As Nullable(Of Boolean)
        Dim _EmployeeStatusList As List(Of String)
        Private ReadOnly Property ConsiderEmployeeStatus As Boolean
            Get
                ' Reading EmployeeStatusList here triggers the status lookup. The result is False
                ' when that lookup failed or returned no statuses.
                Return EmployeeStatusList IsNot Nothing AndAlso EmployeeStatusList.Count > 0
            End Get
        End Property

        Private ReadOnly Property ApplyEmployeeStatus As Boolean
            Get
                If _ApplyEmployeeStatus Is Nothing Then
                    Try
                        ' Regular status employee status is sent from MS-RDL in not design view, so if no 
                        ' employee status sent, then determine which user selected (active, suspended,all) to display,
                        ' by checking the posted parameters in the filter string.
                        _EmployeeStatusList = Helper.GetEmployeeStatus(FilterCriteiraObj)
                        ' Three entries means every status was chosen, so a status filter would
                        ' exclude nothing.
                        _ApplyEmployeeStatus = _EmployeeStatusList.Count <> 3                ' Applying filter only when user selected the [Active/Suspended]
                    Catch ex As Exception
                        _ApplyEmployeeStatus = False
                    End Try
                End If
                Return _ApplyEmployeeStatus
            End Get
        End Property

        Private ReadOnly Property EmployeeStatusList As List(Of String)
            Get
                ' This getter and ApplyEmployeeStatus both use _ApplyEmployeeStatus as the
                ' "already loaded" marker, so whichever runs first fills both fields. If the
                ' lookup throws, the flag becomes False and the list stays Nothing.
                If _ApplyEmployeeStatus Is Nothing Then
                    Try
                        ' Regular status employee status is sent from MS-RDL in not design view, so if no 
                        ' employee status sent, then determine which user selected (active, suspended,all) to display,
                        ' by checking the posted parameters in the filter string.
                        _EmployeeStatusList = Helper.GetEmployeeStatus(FilterCriteiraObj)
                        _ApplyEmployeeStatus = _EmployeeStatusList.Count <> 3                ' Applying filter only when user selected the [Active/Suspended]
                    Catch ex As Exception
                        _ApplyEmployeeStatus = False
                    End Try
                End If
                Return _EmployeeStatusList
            End Get
        End Property

        ''' <summary>
        ''' Employee Designview
        ''' </summary>
        Private Function GetEmployeesFilterDesignView() As IQueryable(Of EmployeeFilterView)
            Dim evq As String = ""
            Dim DBEmployees As New EmployeePrst(DataContext)
            ' Design-view sample: up to NumberOfRecordInDesignView employees of the current
            ' cluster and property, with no status or date filter and an empty PayMonth.
            Return (From E In DBEmployees.GetAll Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode
                    Select New EmployeeFilterView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .PayMonth = evq, .EmployeeNumber = E.EmployeeNumber, .EmployeeTypeCode = E.EmployeeTypeCode, .UnitID = E.UnitID, .OccupationCode = E.OccupationCode}).Take(NumberOfRecordInDesignView)
        End Function


        ''' <summary>
        ''' Get filtered employee types 
        ''' </summary>
        Public Function GetFilterEmployeeTypesView() As IQueryable(Of FilterView)
            Dim EmployeesFilter As IQueryable(Of EmployeeFilterView) = Nothing
            If DesignView Then
                EmployeesFilter = GetEmployeesFilterDesignView()
            Else
                EmployeesFilter = GetEmployeesFilter(True)
            End If
            Dim EmployeeTypesFilter As IQueryable(Of EmployeeTypeFilterView) = GetEmployeeTypesFilter()

            ' Inner join on cluster, property and employee type code, using Key anonymous types so
            ' all three fields are compared. Employees with no matching employee type row are
            ' dropped.
            Return From Employee In EmployeesFilter
           Join EmployeeType In EmployeeTypesFilter
           On New With {Key Employee.ClusterCode, Key Employee.PropertyCode, Key Employee.EmployeeTypeCode} _
           Equals New With {Key EmployeeType.ClusterCode, Key EmployeeType.PropertyCode, Key EmployeeType.EmployeeTypeCode}
                   Select New FilterView With {.ClusterCode = Employee.ClusterCode,
                                               .PropertyCode = Employee.PropertyCode,
                                               .CanViewSalaries = EmployeeType.CanViewSalaries,
                                               .PayMonth = Employee.PayMonth,
                                               .EmployeeNumber = Employee.EmployeeNumber,
                                               .EmployeeTypeCode = Employee.EmployeeTypeCode,
                                               .UnitID = Employee.UnitID, .OccupationCode = Employee.OccupationCode}
        End Function


    End Class
End Namespace
