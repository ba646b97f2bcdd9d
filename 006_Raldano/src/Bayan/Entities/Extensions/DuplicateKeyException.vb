' Error I00027 for a duplicate key. Its constructor keeps the field text and adds it as the
' message's only keyword, with the True flag.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class DuplicateKeyException
    Inherits Raldano.Core.ExceptionsBase
    Public Sub New(Fields As String)
        Me.Fields = Fields
        ExceptionKeyWords.Add(New ExceptionKeyWord(Fields, True))
    End Sub
    Public Property Fields As String
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00027"
        End Get
    End Property
End Class
End Namespace
