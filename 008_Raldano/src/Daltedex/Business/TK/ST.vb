Option Strict On
Option Explicit On
Option Infer Off

Namespace Daltedex.Business.TK

    Partial Public Class ST

    End Class
End Namespace
