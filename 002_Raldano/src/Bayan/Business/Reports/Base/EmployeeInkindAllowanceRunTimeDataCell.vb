' The Bayan in-kind allowance column: the cash allowance column of the Bayan report base over the in-kind amount.
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports

    ''' <summary>
    ''' In-kind allowance amount column whose heading is set per instance, formatted, sized and
    ''' summed as the cash allowance column.
    ''' </summary>
    Public Class EmployeeInkindAllowanceRunTimeDataCell
        Inherits EmployeeCashAllowanceRunTimeDataCell

        Public Sub New(HeaderCaption As String)
            MyBase.New(HeaderCaption)
        End Sub

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.InkindAllowanceAmount
            End Get
        End Property
    End Class
End Namespace
