' A deduction sheet row holding the employee's deduction amounts keyed by string, with the current
' basic salary.
Namespace Bayan.Entities.Extensions.Views.Payroll.Sheets
    Public Class Deduction
        Inherits BasicDetails
        Public Property DeductionList As Dictionary(Of String, Decimal?)
        Public Property CurrentBasicSalary As Decimal?
        ''' <summary>
        ''' DeductionList under the name the deduction sheet sets it by.
        ''' </summary>
        Public Property DeductionsDictionary As Dictionary(Of String, Decimal?)
            Get
                Return DeductionList
            End Get
            Set(value As Dictionary(Of String, Decimal?))
                ' Stores the same dictionary instance, so changes made through either property are
                ' seen by both.
                DeductionList = value
            End Set
        End Property
    End Class
End Namespace
