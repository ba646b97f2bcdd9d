' Raised when vacations are added to already approved or posted dates. It keeps the employee
' number, adds it as its only keyword, and reports error number I00014.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class AddVacationsToApprovedOrPostedDatesException
    Inherits Raldano.Core.ExceptionsBase
    Public Sub New(EmployeeNumber As String)
        Me.EmployeeNumber = EmployeeNumber
        ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
    End Sub
    Public Property EmployeeNumber As String
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00014"
        End Get
    End Property
End Class
End Namespace
