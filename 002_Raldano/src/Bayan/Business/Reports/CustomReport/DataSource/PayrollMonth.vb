Namespace Bayan.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' PayrollMonth DataSource.
    ''' </summary>
    ''' <remarks>
    '''   - Created : October 20, 2014
    ''' </remarks>
    Public Class PayrollMonth : Inherits Base.MonthlyPayroll

        ''' <summary>
        ''' Holds the YTD flag. It is only assigned in the constructor.
        ''' </summary>
        Private _YTD As Boolean

        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean, ByVal YTDParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, FilterCriteiraObjParameter, DesginViewParameter)
            _YTD = YTDParameter
        End Sub

        ''' <summary>
        ''' Exposes the constructor's YTD flag. GetDataSource is not overridden here, so the
        ''' inherited one is used.
        ''' </summary>
        Public Overrides ReadOnly Property YTDBehavior As Boolean
            Get
                Return _YTD
            End Get
        End Property

    End Class

End Namespace
