Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.Reports.CustomReport.DataSource.Payslip
    Public Class Vacation
        Inherits DataSource.Base.MonthlyPayroll
        Private FromPayMonthFirstDate As Date
        Private ToPayMonthFirstDate As Date
        Private _CareerTermination As List(Of CareerTermination)
        Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub
        Public ReadOnly Property CareerTerminations As List(Of CareerTermination)
            Get
                ' Built once per instance and then cached. An empty result is also cached, so it
                ' is not queried again.
                If _CareerTermination Is Nothing Then
                    ' Reverted terminations are dropped before grouping, so an employee whose only
                    ' terminations were reverted gets no entry. The remaining ones collapse to one
                    ' row per cluster, property and employee, carrying the latest MovementDate.
                    _CareerTermination = (From CareerTer In FunctionsModule.GetCareerTermination(DataContext, ClusterCode, PropertyCode) Where CareerTer.Reverted = False
                                    Group By CareerTer.ClusterCode, CareerTer.PropertyCode, CareerTer.EmployeeNumber Into Group
                                    Select New CareerTermination() With {.ClusterCode = ClusterCode,
                                                              .PropertyCode = PropertyCode,
                                                             .EmployeeNumber = EmployeeNumber,
                                                             .MovementDate = Group.Max(Function(x) x.MovementDate)
                    }).ToList
                End If
                Return _CareerTermination
            End Get
        End Property
    End Class
End Namespace
