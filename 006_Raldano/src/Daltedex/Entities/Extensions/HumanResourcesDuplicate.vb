' Two parameterless errors on the Raldano.Core base that carry no keywords. They differ only in
' their fixed error numbers, I00138 and I00139.
Namespace Daltedex.Entities.Extensions
Public Class DuplicateInterfaceCodeException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00138"
        End Get
    End Property
End Class

Public Class DuplicateNameException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00139"
        End Get
    End Property
End Class
End Namespace
