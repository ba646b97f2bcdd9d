' Builds current vacation balance rows for a custom report, one for each pair of an included
' employee and a chosen accrued vacation type. The constructor keeps the filter criteria and the
' design-view flag. The two properties read them to decide whether the user's vacation type
' selection narrows the types. GetDataSource joins employees to FilterView, asks HR for each
' pair's current balance, and passes the finished list to ApplyThreeLevelAdminUnitView.
Imports System.Collections.Generic
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Business.Reports.Views.Custom.HR
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports System.Linq
Imports System.Data.Entity
Imports Raldano.Bayan.Business.ST
Namespace Bayan.Business.Reports.CustomReport.DataSource
Public Class VacationCurrentBalance
    Inherits Base.Bayan
#Region "Parameters"
    Private _FilterCriteriaObj As FilterCriteira
    Private _DesignView As Boolean
    Private _ConsiderVacationTypesArray As Boolean
    Private _VacationTypesArray As List(Of String)
    ''' <summary>
    ''' Recomputed on every read rather than cached. In design view it is always False. Otherwise
    ''' Helper decides from the filter criteria whether a vacation type selection applies.
    ''' </summary>
    Private ReadOnly Property ConsiderVacationTypesArray As Boolean
        Get
            If Not _DesignView Then
                _ConsiderVacationTypesArray = Helper.ConsiderSelectionArray(_FilterCriteriaObj, MultiSelectionArrays.VacationTypes)
            Else
                _ConsiderVacationTypesArray = False
            End If
            Return _ConsiderVacationTypesArray
        End Get
    End Property
    ''' <summary>
    ''' Also recomputed on every read, so Helper is queried again each time. It gives an empty list
    ''' in design view or when no selection applies. Because the type filter in GetDataSource reads
    ''' it once per accrued type, a larger type list means more Helper calls.
    ''' </summary>
    Public ReadOnly Property VacationTypesArray As List(Of String)
        Get
            If Not _DesignView AndAlso ConsiderVacationTypesArray Then
                _VacationTypesArray = Helper.GetVacationTypesArray(DataContext, ClusterCode, PropertyCode, SessionID)
            Else
                _VacationTypesArray = New List(Of String)
            End If
            Return _VacationTypesArray
        End Get
    End Property
#End Region
    Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByRef DesignViewParameter As Boolean)
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        _FilterCriteriaObj = FilterCriteiraObjParameter
        _DesignView = DesignViewParameter
    End Sub

    Public Overrides Function GetDataSource() As Object
        Dim Employees = HR.GetEmployees(ClusterCode, PropertyCode, True)

        Dim AllVacationTypes = ST.GetVacationTypes(ClusterCode, PropertyCode)

        Dim EmployeeVacationBalances = FunctionsModule.GetEmployeeVacationBalances(DataContext, ClusterCode, PropertyCode)

        ' Keeps accrued types only. When a selection applies, the type code must also be in
        ' VacationTypesArray. For example, accrued types A and B with selection {B} leave only B,
        ' while with no selection both A and B remain.
        Dim VacationTypes = AllVacationTypes.Where(Function(VacationType) VacationType.Accrued = True AndAlso (Not ConsiderVacationTypesArray OrElse (ConsiderVacationTypesArray AndAlso VacationTypesArray.Contains(VacationType.VacationTypeCode)))).ToList

        ' The join keeps only employees that also appear in FilterView with the same cluster,
        ' property and number. The Where drops employees with no balance record of their own. The
        ' query is deferred and runs at the ToList below.
        Dim groupByOutput = From Employee In Employees
                            Join F In FilterView
                            On Employee.ClusterCode Equals F.ClusterCode And Employee.PropertyCode Equals F.PropertyCode And Employee.EmployeeNumber Equals F.EmployeeNumber
                            Where DirectCast(Employee.EmployeeVacationBalances, IEnumerable(Of Entities.EmployeeVacationBalance)).Any(Function(x) x.ClusterCode = Employee.ClusterCode And x.PropertyCode = Employee.PropertyCode And x.EmployeeNumber = Employee.EmployeeNumber)
                            Select Employee

        Dim result As New List(Of Reports.Views.Custom.HR.VacationCurrentBalance)
        ' Every kept employee gets one row per chosen type. So 3 employees and 2 types give 6
        ' rows, even where an employee has no balance for that particular type.
        For Each employee In groupByOutput.ToList
            For Each VacationType In VacationTypes
                Dim Model As New Reports.Views.Custom.HR.VacationCurrentBalance
                Model.ClusterCode = employee.ClusterCode
                Model.PropertyCode = employee.PropertyCode
                Model.EmployeeNumber = employee.EmployeeNumber
                Model.EmployeeShortName = employee.EmployeeShortName
                Model.EmployeeStandardName = employee.EmployeeStandardName
                Model.EmployeeFullName = employee.EmployeeFullName
                Model.EmployeeShortNameAlternate = employee.EmployeeShortNameAlternate
                Model.EmployeeStandardNameAlternate = employee.EmployeeStandardNameAlternate
                Model.EmployeeFullNameAlternate = employee.EmployeeFullNameAlternate
                Model.EmployeeUnitID = employee.UnitID
                Model.VacationTypeCode = VacationType.VacationTypeCode
                Model.VacationTypeName = VacationType.VacationTypeName
                Model.VacationTypeNameAlternate = VacationType.VacationTypeNameAlternate

                ' The balance is fetched from HR separately for each employee and type pair, so
                ' the number of calls equals the number of rows built.
                Dim CurrentBalance = HR.GetEmployeeVacationCurrentBalance(employee.ClusterCode, employee.PropertyCode, employee.EmployeeNumber, VacationType.VacationTypeCode)

                Model.CurrentBalance = CurrentBalance

                result.Add(Model)
            Next
        Next

        ' Runs once, on the complete list, with ST and the current cluster and property codes.
        ' Every row must therefore already be filled in before this call.
        FunctionsModule.ApplyThreeLevelAdminUnitView(Of Reports.Views.Custom.HR.VacationCurrentBalance)(ST, ClusterCode, PropertyCode, result)

        Return result
    End Function

End Class
End Namespace
