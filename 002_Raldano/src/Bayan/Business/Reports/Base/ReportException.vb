' The exception a Bayan report throws when its filters do not allow it to run (ValidFilters is False).
' The reports name it in the entity extensions' namespace, as Daltedex's entity extensions hold it (code I00313).
Namespace Bayan.Entities.Extensions
Public Class ReportException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00313"
        End Get
    End Property
End Class
End Namespace
