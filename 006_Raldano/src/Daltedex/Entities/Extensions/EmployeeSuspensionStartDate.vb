' Four parameterless errors that inherit the ExceptionsBase declared in this namespace rather than
' the Raldano.Core one. Each message therefore comes from a ResourceManager lookup of the fixed
' error number under the Exception resource type, and no keywords are attached. The codes I00295,
' I00296, I00301 and I00302 are each returned unconditionally.
Namespace Daltedex.Entities.Extensions
Public Class SuspensionStartDateGreaterThanEmployeeTerminationDateException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00295"
        End Get
    End Property
End Class

Public Class SuspensionEndDateGreaterThanEmployeeTerminationDateException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00296"
        End Get
    End Property
End Class

Public Class EmployeeSuspensionStartDateLessThanEmployeeStartDateException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00301"
        End Get
    End Property
End Class

Public Class SuspensionEndDateIsRequiredForTerminatedEmployeeException
    Inherits ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00302"
        End Get
    End Property
End Class

End Namespace
