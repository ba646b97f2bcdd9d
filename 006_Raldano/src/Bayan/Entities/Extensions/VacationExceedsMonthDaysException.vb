' Error carrying one employee number, which is stored in a property and added as the sole keyword
' at construction. ErrorNo returns a fixed code.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class VacationExceedsMonthDaysException
    Inherits Raldano.Core.ExceptionsBase
    Public Sub New(EmployeeNumber As String)
        Me.EmployeeNumber = EmployeeNumber
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Property EmployeeNumber As String

    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00015"
        End Get
    End Property
End Class
End Namespace
