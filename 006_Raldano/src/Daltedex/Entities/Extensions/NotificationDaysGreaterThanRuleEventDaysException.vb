' Carries a maximum day count, turned into text with CStr and kept both in MaxDays and as the sole
' keyword with flag False; ErrorNo is fixed at I00316.
Imports Raldano.Core

Namespace Daltedex.Entities.Extensions
Public Class NotificationDaysGreaterThanRuleEventDaysException
    Inherits Raldano.Core.ExceptionsBase
    Public Sub New(MaxDays As Integer)
        Me.MaxDays = CStr(MaxDays)
        ExceptionKeyWords.Add(New ExceptionKeyWord(CStr(MaxDays), False))
    End Sub
    Public Property MaxDays As String

    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00316"
        End Get
    End Property
End Class
End Namespace
