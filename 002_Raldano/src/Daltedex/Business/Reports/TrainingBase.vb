' Base for training reports. It builds the set of employees a report covers by joining an employee
' filter with the admin unit filter into FilterView rows, and it reads the report's from and to
' dates from the filter criteria. FilterView, FromDate, ToDate and the employee status pair each
' compute on first read and cache the result in a field, so later reads reuse that first result.
' In design view the employees come straight from EmployeePrst for the current cluster and
' property, capped at NumberOfRecordInDesignView, and both dates are the current date and time.
' The three constructors only pass their arguments on to DaltedexReportBase.
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports
#Region "Base reports for PublicNeeds"
    Partial Public MustInherit Class TrainingBase
        Inherits DaltedexReportBase

        Public Sub New(pmEFConnStr As String)
            MyBase.New(pmEFConnStr)
        End Sub

        Public Sub New(pmEFConnStr As String, SourceParameter As SourceEnum)
            MyBase.New(pmEFConnStr, SourceParameter)
        End Sub

        Public Sub New(pmDataContext As Raldano.Daltedex.EntityFramework.DaltedexEntities)
            MyBase.New(pmDataContext)
        End Sub

        ''' <summary>
        ''' Calls GetFilterView once and keeps the query in the protected _FilterView field. If that
        ''' call returns Nothing, the next read calls it again. A subclass that sets _FilterView
        ''' first skips the build entirely.
        ''' </summary>
        Protected Overridable ReadOnly Property FilterView As IQueryable(Of FilterView)
            Get
                If _FilterView Is Nothing Then
                    _FilterView = GetFilterView(True)
                End If
                Return _FilterView
            End Get
        End Property

        ''' <summary>
        ''' Shadows hides the base member, so code that reads it through a DaltedexReportBase reference
        ''' gets the base value, not this one.
        ''' </summary>
        Public Overridable Shadows ReadOnly Property NumberOfRecordInDesignView As Integer
            Get
                ' GetEmployeesFilterDesignView reads this property from within this class, so it
                ' gets 100 here.
                Return 100
            End Get
        End Property
        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Returns Nothing, so callers get no processing method unless a subclass overrides this.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function

        Private _PayMonthListCreated As Boolean

        Protected _FilterView As IQueryable(Of FilterView)


        ''' <summary>
        ''' _FromDate stays Nothing until the first read. In design view it is set to the current
        ''' date and time; otherwise it comes from Helper.GetFromDate on the filter criteria. A
        ''' Nothing result leaves it unset, so the helper is called again on the next read.
        ''' </summary>
        Public ReadOnly Property FromDate As Nullable(Of Date)
            Get
                If _FromDate Is Nothing Then
                    If DesignView Then
                        _FromDate = Date.Now
                    Else
                        _FromDate = Helper.GetFromDate(FilterCriteiraObj)
                    End If

                End If

                Return _FromDate
            End Get
        End Property

        ''' <summary>
        ''' Follows the same first-read rule as FromDate, using Helper.GetToDate.
        ''' </summary>
        Public ReadOnly Property ToDate As Nullable(Of Date)
            Get
                If _ToDate Is Nothing Then
                    If DesignView Then
                        _ToDate = Date.Now
                    Else
                        _ToDate = Helper.GetToDate(FilterCriteiraObj)
                    End If

                End If

                Return _ToDate
            End Get
        End Property
        ''' <summary>
        ''' Declared as Object so that Nothing can mark "not read yet". The getters hand the values
        ''' back as Nullable(Of Date).
        ''' </summary>
        Dim _FromDate As Object
        Dim _ToDate As Object
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Training

            End Get
        End Property

        ''' <summary>
        ''' The local _FilterView hides the field of the same name, so calling this method never
        ''' fills the cache; only the FilterView property does. The method throws when
        ''' GetAdminUnitsFilter returns Nothing, and otherwise joins employees to admin units on
        ''' cluster, property and unit ID.
        ''' </summary>
        Public Function GetFilterView(GetEmployeeView As Boolean) As IQueryable(Of FilterView)
            Dim _FilterView As IQueryable(Of FilterView) = Nothing

            Dim _EmployeesFilter As IQueryable(Of EmployeeFilterView) = Nothing

            ' Design view takes employees straight from EmployeePrst. Otherwise the employee
            ' filter comes from GetEmployeesFilter(False).
            If DesignView Then
                _EmployeesFilter = GetEmployeesFilterDesignView()
            Else
                _EmployeesFilter = GetEmployeesFilter(False)
            End If

            Dim _OccupationsFilter As IQueryable(Of OccupationFilterView) = Nothing
            Dim _AdminUnitsFilter As IQueryable(Of AdminUnitFilterView) = GetAdminUnitsFilter()

            If _AdminUnitsFilter Is Nothing Then
                Throw New Exception("AdminUnitsFilter is nothing")
            End If
            ' The join keeps only employees whose cluster, property and unit ID all match a row of
            ' the admin unit filter. An employee in a unit outside that filter is dropped, and
            ' each match becomes one FilterView row.
            If (_EmployeesFilter IsNot Nothing) And (_AdminUnitsFilter IsNot Nothing) And (_OccupationsFilter Is Nothing) Then
                _FilterView = From E In _EmployeesFilter
                              Join A In _AdminUnitsFilter On E.ClusterCode Equals A.ClusterCode And E.PropertyCode Equals A.PropertyCode And E.UnitID Equals A.UnitID
                              Select New FilterView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber, .EmployeeTypeCode = E.EmployeeTypeCode, .UnitID = E.UnitID, .OccupationCode = E.OccupationCode}

            ElseIf (_EmployeesFilter IsNot Nothing) And (_AdminUnitsFilter IsNot Nothing) And (_OccupationsFilter IsNot Nothing) Then
                Dim Temp = From E In _EmployeesFilter
                           Join A In _AdminUnitsFilter
                           On E.ClusterCode Equals A.ClusterCode And E.PropertyCode Equals A.PropertyCode And E.UnitID Equals A.UnitID


                _FilterView = From EA In Temp
                              Join O In _OccupationsFilter
                              On EA.E.ClusterCode Equals O.ClusterCode And EA.E.PropertyCode Equals O.PropertyCode And EA.E.OccupationCode Equals O.OccupationCode
                              Select New FilterView With {.ClusterCode = EA.E.ClusterCode, .PropertyCode = EA.E.PropertyCode,
                                                          .EmployeeNumber = EA.E.EmployeeNumber, .EmployeeTypeCode = EA.E.EmployeeTypeCode, .UnitID = EA.E.UnitID, .OccupationCode = EA.E.OccupationCode}

            ElseIf (_AdminUnitsFilter IsNot Nothing) And (_EmployeesFilter Is Nothing) And (_OccupationsFilter Is Nothing) Then
                ' When the first employee filter came back Nothing, the method asks again with
                ' GetEmployeesFilter(True) before joining.
                _EmployeesFilter = GetEmployeesFilter(True)

                _FilterView = From E In _EmployeesFilter
                              Join A In _AdminUnitsFilter
                              On E.ClusterCode Equals A.ClusterCode And E.PropertyCode Equals A.PropertyCode And E.UnitID Equals A.UnitID
                              Select New FilterView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode,
                                                .EmployeeNumber = E.EmployeeNumber, .EmployeeTypeCode = E.EmployeeTypeCode, .UnitID = E.UnitID, .OccupationCode = E.OccupationCode}

            End If

            Return _FilterView

        End Function


        ''' <summary>
        ''' True only when the status list holds at least one entry. Reading the list fills the
        ''' shared status cache.
        ''' </summary>
        Private ReadOnly Property ConsiderEmployeeStatus As Boolean
            Get

                Return EmployeeStatusList IsNot Nothing AndAlso EmployeeStatusList.Count > 0
            End Get
        End Property

        ''' <summary>
        ''' Calls Helper.GetEmployeeStatus only once. Status filtering applies unless the list has
        ''' exactly 3 entries: 2 entries give True, 3 give False. If the helper throws, or returns
        ''' Nothing so that Count throws, the flag becomes False.
        ''' </summary>
        Private ReadOnly Property ApplyEmployeeStatus As Boolean
            Get
                If Not _ApplyEmployeeStatus.HasValue Then
                    Try
                        _EmployeeStatusList = Helper.GetEmployeeStatus(FilterCriteiraObj)
                        _ApplyEmployeeStatus = _EmployeeStatusList.Count <> 3

                    Catch ex As Exception
                        _ApplyEmployeeStatus = False

                    End Try

                End If
                ' _ApplyEmployeeStatus always has a value by this point, so CBool never sees an
                ' empty Nullable.
                Return CBool(_ApplyEmployeeStatus)
            End Get
        End Property
        Dim _ApplyEmployeeStatus As Nullable(Of Boolean)
        Dim _EmployeeStatusList As List(Of String)

        ''' <summary>
        ''' Uses the same _ApplyEmployeeStatus check as ApplyEmployeeStatus. Whichever of the two is
        ''' read first fills both fields, and the other then skips the helper call.
        ''' </summary>
        Private ReadOnly Property EmployeeStatusList As List(Of String)
            Get
                If Not _ApplyEmployeeStatus.HasValue Then
                    Try
                        _EmployeeStatusList = Helper.GetEmployeeStatus(FilterCriteiraObj)
                        _ApplyEmployeeStatus = _EmployeeStatusList.Count <> 3

                    Catch ex As Exception
                        _ApplyEmployeeStatus = False

                    End Try

                End If
                Return _EmployeeStatusList
            End Get
        End Property

        Private Function GetEmployeesFilterDesignView() As IQueryable(Of EmployeeFilterView)
            Dim _EmployeesFilter As IQueryable(Of EmployeeFilterView) = Nothing
            ' Reads every employee through EmployeePrst, then keeps only those in the current
            ' cluster and property.
            Dim EP As New Persistence.DBContext.EmployeePrst(DataContext)
            _EmployeesFilter = From E In EP.GetAll
                               Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode
                               Select New EmployeeFilterView With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode,
                                                .EmployeeNumber = E.EmployeeNumber, .EmployeeTypeCode = E.EmployeeTypeCode, .UnitID = E.UnitID, .OccupationCode = E.OccupationCode}

            ' Take is applied with no ordering, so this code does not fix which 100 employees the
            ' query returns.
            _EmployeesFilter = _EmployeesFilter.Take(NumberOfRecordInDesignView)
            Return _EmployeesFilter
        End Function

    End Class

#End Region
End Namespace
