' Error I00219, with no arguments, keywords or other state; only its error number sets it apart.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class EmployeeRecognitionDateGreaterThanEmployeeTerminationDateException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00219"
        End Get
    End Property
End Class
End Namespace
