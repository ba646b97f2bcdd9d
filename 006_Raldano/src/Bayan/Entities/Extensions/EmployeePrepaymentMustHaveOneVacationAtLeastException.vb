' Error I00214, with no arguments, keywords or other state; only its error number sets it apart.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class EmployeePrepaymentMustHaveOneVacationAtLeastException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00214"
        End Get
    End Property
End Class
End Namespace
