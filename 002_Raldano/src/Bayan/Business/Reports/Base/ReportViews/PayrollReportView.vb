' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/PayrollReportView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews


Public Class PayrollReportView
    Inherits MonthlyPayrollEmployeeView

    Implements ICloneable


#Region "Properties"

    Public Property RecordTypeCode As Integer

    Public Property RecordTypeName As String

    Public Property DetailCode As String

    Public Property DetailName As String

    Public Property Amount As Decimal

    Public Property CurrencyName As String

    Public Property CurrencyFormat As String

#End Region

#Region "Methods"

    ''' <summary>
    ''' Shallow copy by MemberwiseClone: reference-typed members are shared with the original. The
    ''' runtime type is kept, so subclasses copy whole.
    ''' </summary>
    Public Shadows Function Clone() As PayrollReportView
        Return Me.ObjectClone
    End Function

    Public Function ObjectClone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function

#End Region

End Class


End Namespace
