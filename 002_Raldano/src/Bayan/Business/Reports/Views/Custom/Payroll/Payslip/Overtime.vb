' Plain data holder for one overtime entry of a payslip: type, date, rates, hours, amounts and two
' flags.
Namespace Bayan.Business.Reports.Views.Custom.Payroll.Payslip
    Public Class Overtime

#Region " Properties "

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property PayMonth As String
        Public Property OTTypeCode As String
        Public Property OTTypeName As String
        Public Property OTTypeNameAlternate As String
        ''' <summary>
        ''' PayMonth is text, but the overtime date is a real Date, which defaults to Date.MinValue
        ''' if never set.
        ''' </summary>
        Public Property OTDate As Date
        Public Property OTRate As Decimal
        Public Property OTDays As Decimal
        Public Property PayRate As Decimal
        Public Property OTHours As Decimal
        Public Property OTAmount As Decimal
        Public Property OTSalary As Decimal
        Public Property PaidHours As Decimal
        Public Property AccruedHours As Decimal
        ''' <summary>
        ''' Both flags default to False when unset.
        ''' </summary>
        Public Property Accrued As Boolean
        Public Property Fixed As Boolean

#End Region

    End Class
End Namespace
