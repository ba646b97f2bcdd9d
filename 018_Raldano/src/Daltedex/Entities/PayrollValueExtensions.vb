Imports System.Runtime.CompilerServices

Namespace Daltedex.Entities
''' <summary>
''' The small value helpers the payroll code calls on its amounts (PR.TerminationCalculation).
''' </summary>
Public Module PayrollValueExtensions
    ''' <summary>
    ''' Value when the condition holds, else 0.
    ''' </summary>
    <Extension()>
    Public Function IfTrue(ByVal Condition As Boolean, ByVal Value As Decimal) As Decimal
        Return If(Condition, Value, 0D)
    End Function

    ''' <summary>
    ''' The amount rounded to Digits decimals, a half away from zero.
    ''' </summary>
    <Extension()>
    Public Function Round(ByVal Value As Decimal, ByVal Digits As Integer) As Decimal
        Return Math.Round(Value, Digits, MidpointRounding.AwayFromZero)
    End Function
End Module
End Namespace
