Imports Raldano.Core

Namespace Bayan.Entities.Extensions
''' <summary>
''' Code I00084; no keywords are added, so the message is fixed text.
''' </summary>
Public Class EndDateLessThanStartDateException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00084"
        End Get
    End Property
End Class
End Namespace
