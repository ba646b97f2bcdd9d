Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports
    ' The monthly payroll list's entry members, as its sibling reports (BankPayrollListReport, the
    ' sibling line's MonthlyPayRollListReport) have them.
    Partial Public Class MonthlyPayRollListReport
        Inherits MonthlyPayrollBase

        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            ' Invalid filters raise ReportException before any data is read.
            If Not ValidFilters Then Throw New Entities.Extensions.ReportException()
            Dim Result As New List(Of System.Collections.IEnumerable)
            Result.Add(GetMonthlyPayRollListDataSource())
            Return Result
        End Function

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.MonthlyPayrollList)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' The template lays the list out as designed; no processing method rearranges it.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function

    End Class
End Namespace
