' Declares two parameterless errors on the Raldano.Core base. Neither takes keywords, and they
' differ only in their fixed error numbers, I00238 and I00239 respectively.
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Entities.Extensions
Public Class EmployeeSuspensionEndDateInClosedMonthException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00238"
        End Get
    End Property
End Class

Public Class DeleteEmployeeSuspensionStartDateException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00239"
        End Get
    End Property
End Class

End Namespace
