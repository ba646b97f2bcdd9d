Namespace Bayan.Entities.Extensions.Views.Payroll.Sheets
    Public Class Deduction
        Inherits BasicDetails
        ''' <summary>
        ''' Never created in this class; may be Nothing, as may each value.
        ''' </summary>
        Public Property DeductionList As Dictionary(Of String, Decimal?)
    End Class
End Namespace
