' Four suspension-date errors, each a bare subclass of ExceptionsBase. They differ only in the
' number their ErrorNo returns: I00301, I00296, I00302 and I00295. None of them takes constructor
' arguments or adds keywords, so a caller just creates and throws one with nothing to supply.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class EmployeeSuspensionStartDateLessThanEmployeeStartDateException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00301"
        End Get
    End Property
End Class

Public Class SuspensionEndDateGreaterThanEmployeeTerminationDateException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00296"
        End Get
    End Property
End Class

Public Class SuspensionEndDateIsRequiredForTerminatedEmployeeException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00302"
        End Get
    End Property
End Class

''' <summary>
''' Carries no keywords; the I00295 text is fixed.
''' </summary>
Public Class SuspensionStartDateGreaterThanEmployeeTerminationDateException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00295"
        End Get
    End Property
End Class
End Namespace
