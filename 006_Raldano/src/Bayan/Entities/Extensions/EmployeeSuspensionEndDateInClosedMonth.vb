' Error I00238, with no arguments, keywords or other state; only its code sets it apart.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class EmployeeSuspensionEndDateInClosedMonthException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00238"
        End Get
    End Property
End Class
End Namespace
