' Error I00273, with no arguments, keywords or other state; only its code sets it apart.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class EmployeeWithoutAccountNumberException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00273"
        End Get
    End Property
End Class
End Namespace
