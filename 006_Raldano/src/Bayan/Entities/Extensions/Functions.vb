Imports System.Text.RegularExpressions

Namespace Bayan.Entities.Extensions
Public Class Functions

    ''' <summary>
    ''' Determine whether a decimal value is valid regarding number of decimal places 
    ''' </summary>
    ''' <param name="Number">The value to be aligned with the format</param>
    ''' <param name="MaxNumberofDecimalDigits">Maximum number of decimal digits to check regarding</param>
    ''' <returns>boolean</returns>
    ''' <remarks>If value has no decimal point it return true, If it has decimal point it will be valid only in case is it less than or equal MaxNumberofDecimalDigits</remarks>
    Public Shared Function IsValidDecimalFormat(Number As Decimal, MaxNumberofDecimalDigits As Integer) As Boolean
        Dim NumberStr As String     ' String value of the number
        Dim FormatPattern As String ' pattern used in validation  
        FormatPattern = "^-?\d*(\.\d{1," & MaxNumberofDecimalDigits.ToString & "})?$"

        If Decimal.Truncate(Number) <> 0 Then
            If Decimal.Remainder(Number, Decimal.Truncate(Number)) = 0 Then Return True
        End If

        NumberStr = Number.ToString(System.Globalization.CultureInfo.InvariantCulture).TrimEnd("0"c).TrimEnd("."c)

        Dim m As Match = Regex.Match(NumberStr, FormatPattern)
        If m.Success Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Get numeric format that is formatted to display number of decimal places configured
    ''' </summary>
    ''' <param name="NumberofDecimalPlaces">Number of Decimal Places Configured</param>
    ''' <returns>String value</returns>
    Public Shared Function GetDecimalFormat(NumberofDecimalPlaces As Integer) As String
        Dim NumericFormatWithDecimalPlaces As String
        NumericFormatWithDecimalPlaces = "#,##0."
        NumericFormatWithDecimalPlaces += String.Join("", Enumerable.Repeat("0", NumberofDecimalPlaces))
        Return NumericFormatWithDecimalPlaces
    End Function

    ''' <summary>
    ''' Get encrypted SQL login password based on password applied on sql  
    ''' </summary>
    ''' <param name="LoginName">SQL login name</param>
    ''' <returns>String value</returns>
    Public Shared Function GetSQLLoginPassword(LoginName As String, LoginPassword As String) As String
        Dim ActualPassword As String
        Dim SQLLogintPassword As String

        If Entities.Extensions.Scrambler.IsScrambled(LoginPassword) Then
            ActualPassword = Entities.Extensions.Scrambler.UnScramble(LoginPassword)
        Else
            ActualPassword = LoginPassword
        End If

        SQLLogintPassword = ActualPassword & "_" & LoginName
        SQLLogintPassword = Entities.Extensions.Scrambler.Scramble(SQLLogintPassword)
        Return SQLLogintPassword
    End Function

End Class
End Namespace
