Namespace Bayan.Entities.Extensions.SystemViews
''' <summary>
''' Holds a profile name paired with an account name, with no logic of its own.
''' </summary>
Public Class SQLAccount

    Public Property ProfileName As String
    Public Property AccountName As String

End Class
End Namespace
