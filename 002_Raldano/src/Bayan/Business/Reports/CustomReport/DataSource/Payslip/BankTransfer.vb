Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base

Namespace Bayan.Business.Reports.CustomReport.DataSource.Payslip
    Partial Public Class BankTransfer
        Inherits Base.MonthlyPayroll

#Region "ToPayMonth,FromPayMonth"
        ''' <summary>
        ''' These bounds stay at Date's default (MinValue) until assigned.
        ''' </summary>
        Private FromPayMonthFirstDate As Date
        Private ToPayMonthFirstDate As Date
#End Region

#Region "New"
        ''' <summary>
        ''' Every argument goes unchanged to MonthlyPayroll, and no month bounds are set here.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub
#End Region
    End Class
End Namespace
