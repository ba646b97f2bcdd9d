' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/TurnOverForMonthView.vb (the sibling line's report view), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
''' <summary>
''' Monthly turnover row per employee grouping, holding budget and actual head counts with hire,
''' termination, transfer and movement figures.
''' </summary>
Public Class TurnOverForMonthView
    Inherits EmployeeView

#Region "Properties"
    ''' <summary>
    ''' Every figure is Nullable(Of Decimal), so Nothing ("no figure") stays distinct from 0, and
    ''' the report must handle both.
    ''' </summary>
    Public Property BudgetHeadCount As Nullable(Of Decimal)
    Public Property PrevMonthHeadCount As Nullable(Of Decimal)
    Public Property CurrentMonthHeadCount As Nullable(Of Decimal)
    Public Property Hires As Nullable(Of Decimal)
    Public Property Termination As Nullable(Of Decimal)
    Public Property VolTermination As Nullable(Of Decimal)
    Public Property InVolTermination As Nullable(Of Decimal)
    Public Property InTransfare As Nullable(Of Decimal)
    Public Property OutTransfare As Nullable(Of Decimal)
    Public Property InMovement As Nullable(Of Decimal)
    Public Property OutMovement As Nullable(Of Decimal)
    ''' <summary>
    ''' Turn, Index and InVol are stored as given; this class derives none of them from the counts
    ''' above.
    ''' </summary>
    Public Property Turn As Nullable(Of Decimal)
    Public Property [Index] As Nullable(Of Decimal)
    Public Property InVol As Nullable(Of Decimal)
#End Region

End Class
End Namespace
