' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/MonthlySubtractiveHoursDetailsView.vb (the sibling line's report base), in the Bayan types.
Imports System.Linq.Expressions

Namespace Bayan.Business.Reports.ReportViews
''' <summary>
''' One employee's subtractive hours for a single TKDate, with their total.
''' MonthlySubtractiveHoursView holds monthly sums under Total-prefixed names.
''' </summary>
Public Class MonthlySubtractiveHoursDetailsView
    Inherits EmployeeView
    Implements ICloneable

#Region " Properties"

    Public Property LateArrivalHours As Decimal
    Public Property SkipHours As Decimal
    Public Property EarlyDeparture As Decimal
    Public Property DeductedHours As Decimal
    Public Property TotalSubtractiveHours As Decimal
    Public Property TKDate As DateTime
#End Region

#Region " Clone "
    ''' <summary>
    ''' Returns a typed copy by casting ObjectClone's result. MemberwiseClone copies fields
    ''' shallowly, so reference values such as strings are shared with the original.
    ''' </summary>
    Public Shadows Function Clone() As MonthlySubtractiveHoursDetailsView
        Return DirectCast(Me.ObjectClone(), MonthlySubtractiveHoursDetailsView)
    End Function

    Public Function ObjectClone() As Object Implements ICloneable.Clone
        Return Me.MemberwiseClone()
    End Function

#End Region
End Class
End Namespace
