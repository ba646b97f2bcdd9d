Namespace Bayan.Entities.Extensions.Views.Payroll.Sheets
    ''' <summary>
    ''' A sheet row for allowances. It adds string-keyed allowance amounts and the context of the
    ''' calculation to the fields every sheet row inherits from BasicDetails.
    ''' </summary>
    Public Class Allowance
        Inherits BasicDetails

        ''' <summary>
        ''' Never created here; the dictionary and its values may be Nothing.
        ''' </summary>
        Public Property AllowancesList As Dictionary(Of String, Decimal?)
        Public Property ForMonth As String
        Public Property ForMonthText As String
        Public Property AllowanceCode As String
        Public Property CostCenterCode As String
        Public Property ShiftCode As String
        Public Property EmployeeType As EmployeeType
        Public Property CalculationCostCenterType As String
        Public Property CalculationResponsibilityCenterType As String
        Public Property CalculationDepartmentType As String
        ''' <summary>
        ''' IsRecurring, IsTotal and IsRecurred are independent flags, and nothing here stops any
        ''' combination of them.
        ''' </summary>
        Public Property IsRecurring As Boolean
        Public Property IsTotal As Boolean
        Public Property IsRecurred As Boolean
        ''' <summary>
        ''' PayAmount, URAmount and CalculatedAmount are each nullable and set separately, since no
        ''' property here derives one from another.
        ''' </summary>
        Public Property PayAmount As Decimal?
        Public Property URAmount As Decimal?
        Public Property CalculatedAmount As Decimal?
        ''' <summary>
        ''' AllowancesList under the name the allowance sheet sets it by.
        ''' </summary>
        Public Property AllowancesDictionary As Dictionary(Of String, Decimal?)
            Get
                ' Returns the same dictionary object, so a change made through either name shows
                ' through the other.
                Return AllowancesList
            End Get
            Set(value As Dictionary(Of String, Decimal?))
                ' Setting either property replaces the one dictionary reference that both names
                ' share.
                AllowancesList = value
            End Set
        End Property
    End Class

End Namespace
