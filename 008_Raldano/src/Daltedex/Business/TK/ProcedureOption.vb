Namespace Daltedex.Business.TK

    Partial Public Class ProcedureOption

    End Class

End Namespace
