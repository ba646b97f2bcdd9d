' Error type with no arguments and no keywords; the fixed code from ErrorNo is its only
' distinguishing data.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class PreventWorkingInNextAttendanceMonthException
    Inherits Raldano.Core.ExceptionsBase
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00012"
        End Get
    End Property
End Class
End Namespace
