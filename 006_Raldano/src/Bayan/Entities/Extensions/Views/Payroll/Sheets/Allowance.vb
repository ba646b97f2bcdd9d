Namespace Bayan.Entities.Extensions.Views.Payroll.Sheets
    Public Class Allowance
        Inherits BasicDetails

        ''' <summary>
        ''' Never created here; the dictionary and its values may be Nothing.
        ''' </summary>
        Public Property AllowancesList As Dictionary(Of String, Decimal?)
    End Class

End Namespace
