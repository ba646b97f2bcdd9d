' Parameterless error on this namespace's ExceptionsBase, whose Message is looked up from I00242.
Namespace Daltedex.Entities.Extensions
Public Class SuspensionOverlappingException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00242"
        End Get
    End Property
End Class
End Namespace
