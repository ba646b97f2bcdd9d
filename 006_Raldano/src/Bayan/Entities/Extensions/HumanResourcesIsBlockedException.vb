' Error type that takes no constructor arguments and adds no keywords; ErrorNo returns one fixed
' code.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class HumanResourcesIsBlockedException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00131"
        End Get
    End Property
End Class
End Namespace
