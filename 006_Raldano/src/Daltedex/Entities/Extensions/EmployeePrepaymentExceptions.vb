' Nests two parameterless errors inside EmployeePrepaymentExceptions; each only supplies a fixed
' error number and attaches no keywords.
Namespace Daltedex.Entities.Extensions
Public Class EmployeePrepaymentExceptions
    ''' <summary>
    ''' The unqualified ExceptionsBase resolves to the base declared in this namespace, so Message
    ''' comes from a ResourceManager lookup of I00190.
    ''' </summary>
    Class GapInthePrepaymentVacationIntervalsException
        Inherits ExceptionsBase
        Public Overrides ReadOnly Property ErrorNo As String
            Get
                Return "I00190"
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Uses the Raldano.Core base instead.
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
