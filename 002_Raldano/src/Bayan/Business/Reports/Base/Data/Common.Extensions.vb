Imports System.Runtime.CompilerServices

Namespace Bayan.Business.Common.Extensions

''' <summary>
''' Values the report helpers read from the model, made safe to format: a missing text reads as empty
''' and a decimals count never below zero.
''' </summary>
Public Module SafeValueExtensions

    <Extension()>
    Public Function SafeValue(ByVal Value As String) As String
        Return If(Value, String.Empty)
    End Function

    <Extension()>
    Public Function SafeValue(ByVal Value As Integer) As Integer
        Return Math.Max(Value, 0)
    End Function

End Module

End Namespace
