' Error I00220, with no arguments, keywords or other state; only its error number sets it apart.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class EmployeeWarningDateGreaterThanEmployeeTerminationDateException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00220"
        End Get
    End Property
End Class
End Namespace
