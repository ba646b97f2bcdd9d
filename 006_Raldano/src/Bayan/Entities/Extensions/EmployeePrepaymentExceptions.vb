Imports Raldano.Core

Namespace Bayan.Entities.Extensions
''' <summary>
''' Holder class only; code must name each error through it, e.g.
''' EmployeePrepaymentExceptions.GapInthePrepaymentVacationIntervalsException.
''' </summary>
Public Class EmployeePrepaymentExceptions
    ''' <summary>
    ''' Reports code I00190 and adds no keywords, so the message text has no values to fill in.
    ''' </summary>
    Class GapInthePrepaymentVacationIntervalsException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00190"
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Code I00191, one past the gap error's I00190; it also carries no keywords, so callers tell
    ''' the two apart only by type or ErrorNo.
    ''' </summary>
    Class RequiredPrepaymentVacationsException
        Inherits Raldano.Core.ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00191"
            End Get
        End Property
    End Class
End Class
End Namespace
