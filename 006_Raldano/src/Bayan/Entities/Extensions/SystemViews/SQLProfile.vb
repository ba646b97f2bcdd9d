Namespace Bayan.Entities.Extensions.SystemViews
''' <summary>
''' Carries only a profile name, with no logic of its own.
''' </summary>
Public Class SQLProfile
    Public Property ProfileName As String
End Class
End Namespace
