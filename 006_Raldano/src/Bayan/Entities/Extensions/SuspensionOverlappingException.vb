Imports Raldano.Core

Namespace Bayan.Entities.Extensions
''' <summary>
''' Code I00242 carries no keywords; the message is fixed.
''' </summary>
Public Class SuspensionOverlappingException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00242"
        End Get
    End Property
End Class
End Namespace
