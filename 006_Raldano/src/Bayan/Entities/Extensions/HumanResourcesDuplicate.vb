Imports Raldano.Core

Namespace Bayan.Entities.Extensions
''' <summary>
''' Declares no constructor, so this class adds no keywords; ErrorNo alone, I00138, identifies it.
''' </summary>
Public Class DuplicateInterfaceCodeException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00138"
        End Get
    End Property
End Class
End Namespace
