' Parameterless error on this namespace's own ExceptionsBase, so its Message is looked up from
' I00084.
Namespace Daltedex.Entities.Extensions
Public Class EndDateLessThanStartDateException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00084"
        End Get
    End Property
End Class
End Namespace
