' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/FTEByEmployeeTypeView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
Public Class FTEByEmployeeTypeView
    Inherits EmployeeView

#Region "Properties"
    ''' <summary>
    ''' These are plain Decimal, so an unset figure reads as zero.
    ''' </summary>
    Public Property FTEValue As Decimal
    Public Property CTEValue As Decimal
#End Region

End Class
End Namespace
