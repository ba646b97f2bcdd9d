Imports Raldano.Core

Namespace Bayan.Entities.Extensions
''' <summary>
''' Declares no constructor and no property beyond ErrorNo, so its only data is code I00288.
''' </summary>
Public Class SuspensionOverlappingWithVacationException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00288"
        End Get
    End Property
End Class
End Namespace
