' Parameterless error on this namespace's ExceptionsBase, so its Message comes from the resources
' for I00288.
Namespace Daltedex.Entities.Extensions
Public Class SuspensionOverlappingWithVacationException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00288"
        End Get
    End Property
End Class
End Namespace
