Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class EmployeeSuspensionStartDateInClosedMonthCantBeModifiedException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00237"
        End Get
    End Property
End Class

''' <summary>
''' Its own code, apart from the CantBeModified error's I00237; carries no keywords.
''' </summary>
Public Class EmployeeSuspensionStartDateInClosedMonthException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00236"
        End Get
    End Property
End Class
End Namespace
