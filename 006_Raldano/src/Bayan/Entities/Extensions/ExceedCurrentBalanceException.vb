' Error I00013 for exceeding the current balance. It carries the employee number both as a
' property and as the message's only keyword, added with the False flag.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class ExceedCurrentBalanceException
    Inherits Raldano.Core.ExceptionsBase
    Public Sub New(EmployeeNumber As String)
        Me.EmployeeNumber = EmployeeNumber
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Property EmployeeNumber As String
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00013"
        End Get
    End Property
End Class
End Namespace
