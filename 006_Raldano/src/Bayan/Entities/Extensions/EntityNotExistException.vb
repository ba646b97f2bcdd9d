' An error for an entity that does not exist. When a non-blank name is given, ErrorNo returns
' O00262 and the name is the only keyword, added with the False flag. With no name, or a blank
' one, ErrorNo returns I00140.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class EntityNotExistException
    Inherits Raldano.Core.ExceptionsBase
    Public Sub New(EntityName As String)
        Me.EntityName = EntityName
        ExceptionKeyWords.Add(New ExceptionKeyWord(EntityName, False))
    End Sub
    Public Sub New()

    End Sub


    Public Property EntityName As String
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            If (String.IsNullOrWhiteSpace(EntityName)) Then
                Return "I00140"
            Else
                Return "O00262"
            End If

        End Get
    End Property
End Class
End Namespace
