' Parameterless error on the Raldano.Core base that attaches no keywords and always reports error
' number I00016.
Imports Raldano.Daltedex.Resources
Imports Raldano.Core
Namespace Daltedex.Entities.Extensions
Public Class VacationCannotBeAddedToOffDayException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00016"
        End Get
    End Property
End Class

End Namespace
