' Error naming a required field. The constructor stores the field name and adds it as the single
' keyword, flagged True.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class RequiredFieldException
    Inherits Raldano.Core.ExceptionsBase

    Public Sub New(pmFieldName As String)
        FieldName = pmFieldName
        ExceptionKeyWords.Add(New ExceptionKeyWord(FieldName, True))
    End Sub
    Public Property FieldName As String

    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00028"
        End Get
    End Property
End Class
End Namespace
