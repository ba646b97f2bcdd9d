' Parameterless error on the Raldano.Core base with no keywords; ErrorNo always returns I00272.
Namespace Daltedex.Entities.Extensions
Public Class NoRecordToBeExportedException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00272"
        End Get
    End Property
End Class
End Namespace
