' Two parameterless errors on the Raldano.Core base that carry no keywords. They differ only in
' the error number they return, I00236 for the first and I00237 for the second.
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Entities.Extensions
Public Class EmployeeSuspensionStartDateInClosedMonthException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00236"
        End Get
    End Property
End Class

Public Class EmployeeSuspensionStartDateInClosedMonthCantBeModifiedException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00237"
        End Get
    End Property
End Class

End Namespace
