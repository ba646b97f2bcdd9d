' Carries a minimum day count, converted to text with CStr and kept both in MinDays and as the
' single keyword with flag False; ErrorNo is always I00341.
Imports Raldano.Core

Namespace Daltedex.Entities.Extensions
Public Class EventDaysLessThanNotificationDaysException
    Inherits Raldano.Core.ExceptionsBase
    Public Sub New(MinDays As Integer)
        Me.MinDays = CStr(MinDays)
        ExceptionKeyWords.Add(New ExceptionKeyWord(CStr(MinDays), False))
    End Sub
    Public Property MinDays As String

    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00341"
        End Get
    End Property
End Class
End Namespace
