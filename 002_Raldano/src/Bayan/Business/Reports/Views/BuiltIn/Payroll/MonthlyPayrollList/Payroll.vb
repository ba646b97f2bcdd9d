Namespace Bayan.Business.Reports.Views.BuiltIn.Payroll.MonthlyPayrollList

    ''' <summary>
    ''' Represents the Monthly Payroll List.
    ''' </summary>
    Partial Public Class Payroll
        Inherits Employee

        ''' <summary>
        ''' Gets or sets the record type code.
        ''' </summary>
        Public Property RecordTypeCode As Decimal

        ''' <summary>
        ''' Gets or sets the record type name.
        ''' </summary>
        Public Property RecordTypeName As String

        ''' <summary>
        ''' Gets or sets the alternate record type name.
        ''' </summary>
        Public Property RecordTypeNameAlternate As String

        ''' <summary>
        ''' Gets or sets the detail code.
        ''' </summary>
        Public Property DetailCode As String

        ''' <summary>
        ''' Gets or sets the detail name.
        ''' </summary>
        Public Property DetailName As String

        ''' <summary>
        ''' Gets or sets the alternate detail name.
        ''' </summary>
        Public Property DetailNameAlternate As String

        ''' <summary>
        ''' Gets or sets the amount.
        ''' </summary>
        Public Property Amount As Decimal
    End Class


End Namespace
