' Error on this namespace's ExceptionsBase with the fixed code I00065 and a settable FieldName.
Namespace Daltedex.Entities.Extensions
Public Class SystemRecordException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00065"
        End Get
    End Property

    Public Property FieldName As String
End Class
End Namespace
