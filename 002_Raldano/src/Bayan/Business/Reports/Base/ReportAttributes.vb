' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportAttributes.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
Public Class ReportAttributes
    ''' <summary>
    ''' By default the control is enabled, dates outside the period are refused, and no minimum or
    ''' maximum is set.
    ''' </summary>
    Public Property Enable As Boolean = True
    Public Property AcceptDateOutsidePeriod As Boolean = False
    Public Property MaxValue As Object = Nothing
    Public Property MinValue As Object = Nothing
    Public Property SpinNumberType As SpinNumberType
    Public Property ShowInThisMonthCHBControlsDatesEnability As Boolean = True
End Class
End Namespace
