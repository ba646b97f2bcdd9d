Namespace Daltedex.Entities

    Partial Public Class TagObject
        ''' <summary>
        ''' An Integer, so it reads 0 until assigned and is never Nothing.
        ''' </summary>
        Public Property Progressive As Integer

    End Class

End Namespace
