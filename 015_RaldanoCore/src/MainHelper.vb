Imports System.Runtime.Serialization.Formatters.Binary

Public NotInheritable Class MainHelper
    'Return a string of the string with truncated characters by length
    Public Shared Function TruncateText(ByVal Value As String, ByVal Length As Integer) As String
        If Value IsNot Nothing Then
            If Value.Length > Length Then
                Return Value.Remove(Length)
            Else
                Return Value
            End If
        Else
            Return ""
        End If
    End Function

    Friend Const QT As String = "'"
    ''' <summary>
    ''' Add quotes to the string arguments
    ''' </summary>
    ''' <param name="StringArg">An string value</param>
    ''' <returns>An object</returns>
    ''' <remarks></remarks>
    Public Shared Function QTS(ByVal StringArg As Object) As Object
        Try
            StringArg = NZS(StringArg)
            QTS = QT & StringArg.ToString.Trim.Replace(QT, QT & QT) & QT
        Catch ex As Exception
            QTS = StringArg
        End Try
    End Function

    ''' <summary>
    ''' Converting nulls to zero-length strings
    ''' </summary>
    ''' <param name="Arg">The string argument</param>
    ''' <returns>A string</returns>
    ''' <remarks></remarks>
    Public Shared Function NZS(ByVal Arg As Object) As String
        Try
            If Arg Is Nothing Or Arg Is DBNull.Value Then
                Return ""
            Else
                NZS = CStr(Arg)
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Converting Nulls to Zero Numbers
    ''' </summary>
    ''' <param name="Argu">Number Argument</param>
    ''' <returns>Numeric value</returns>
    ''' <remarks></remarks>
    Public Shared Function NZ(ByVal Argu As Object) As Double
        Select Case VarType(Argu)
            Case VariantType.Empty
                Return 0
            Case VariantType.Null
                Return 0
            Case VariantType.Boolean
                If Argu = True Then
                    Return 1
                Else
                    Return 0
                End If
            Case VariantType.String
                If Trim(CStr(Argu)) = "" Then
                    Return 0
                ElseIf IsNumeric(Argu) Then
                    Return CDbl(Argu)
                Else
                    Return CDbl(Argu)
                End If
            Case Else
                Return CDbl(Argu)
        End Select
    End Function


    ''' <summary>
    ''' Converting nulls to null
    ''' </summary>
    ''' <param name="Arg">The object argument</param>
    ''' <returns>Nothing</returns>
    ''' <remarks></remarks>
    Public Shared Function NTN(ByVal Arg As Object) As Object
        If Arg Is DBNull.Value Then
            Return Nothing
        Else
            Return Arg
        End If
    End Function

    ''' <summary>
    ''' Allow empty to null
    ''' </summary>
    ''' <param name="Arg">The object argument</param>
    ''' <returns>Nothing</returns>
    ''' <remarks></remarks>
    Public Shared Function ETN(ByVal Arg As Object) As Object
        If Trim(CStr(Arg)) = "" Then Return Nothing Else Return Arg
    End Function

    ''' <summary>
    ''' Converting string to BitArray
    ''' </summary>
    ''' <param name="Str">the string</param>
    ''' <returns>BitArray Object</returns>
    ''' <remarks></remarks>
    Public Shared Function StringToBitArray(ByVal Str As String) As BitArray
        Try
            Dim Bits As New BitArray(Str.Length)

            For i As Integer = 1 To Str.Length
                Bits(i - 1) = CBool(Mid(Str, i, 1))
            Next

            Return Bits
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Converting BitArray to string
    ''' </summary>
    ''' <param name="BA">The BitArray</param>
    ''' <returns>String Object</returns>
    ''' <remarks></remarks>
    Public Shared Function BitArrayToString(ByVal BA As BitArray) As String
        BitArrayToString = ""
        Try
            For i As Integer = 0 To BA.Length - 1
                If BA(i) Then
                    BitArrayToString &= "1"
                Else
                    BitArrayToString &= "0"
                End If
            Next
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Changing carriage retursn to XHTML break lines
    ''' </summary>
    ''' <param name="str">Source string</param>
    ''' <returns>String obeject</returns>
    ''' <remarks>Converting carriage returns to XHTML break lines</remarks>
    Public Shared Function CrToBr(ByVal str As String) As String
        Try
            Return str.Replace(vbCrLf, "<br />")
        Catch ex As Exception
            Return str
        End Try
    End Function

    ''' <summary>
    ''' Serializing an object by the BinaryFormatter
    ''' </summary>
    ''' <returns>Object bytearray or nothing</returns>
    ''' <remarks></remarks>
    Public Shared Function SerializeObject(ByVal Obj As Object) As Byte()
        Try
            If Obj Is Nothing Then Return Nothing
            Dim ms As New System.IO.MemoryStream()
            Dim bformat As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            bformat.Serialize(ms, Obj)
            Return ms.ToArray
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Deserializing an object by the BinaryFormatter
    ''' </summary>
    ''' <param name="Obj">The object bytearray</param>
    ''' <returns>A generic object</returns>
    ''' <remarks></remarks>
    Public Shared Function DeserializeObject(ByVal Obj As Object) As Object
        Try
            Dim ms As New System.IO.MemoryStream()
            Dim bformat As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Dim ret As Object = Nothing
            If Obj IsNot Nothing Then
                Dim bytes = If(TypeOf Obj Is Byte(), Obj, Obj.ToArray)
                If bytes IsNot Nothing Then
                    ms.Write(bytes, 0, bytes.Length)
                    ms.Position = 0
                    ret = bformat.Deserialize(ms)
                End If
            End If
            Return ret
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Appending and encoding a query string key/value pair to an URL
    ''' </summary>
    ''' <param name="URL">The requested URL</param>
    ''' <param name="Key">The query string key</param>
    ''' <param name="Value">The query string value</param>
    ''' <returns>A string path</returns>
    ''' <remarks></remarks>
    Public Shared Function Append2QS(ByVal URL As String, ByVal Key As String, ByVal Value As String) As String
        If URL Is Nothing Then Return Nothing
        If Key Is Nothing Then Return URL
        If URL.IndexOf("?") >= 0 Then
            URL &= "&" & Key & "=" & Value
        Else
            URL &= "?" & Key & "=" & Value
        End If
        Return URL
    End Function

    ''' <summary>
    ''' Creating an array of strings from the top 3 list items 
    ''' </summary>
    ''' <param name="List"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetTop3ListItems(ByVal List As List(Of String)) As String()
        If List.Count > 3 Then
            List = New List(Of String)(List)
            List.RemoveRange(3, List.Count - 3)
            List.Add("...")
        End If
        Return List.ToArray
    End Function


    ''' <summary>
    ''' Get a model property name
    ''' </summary>
    ''' <typeparam name="TModel"></typeparam>
    ''' <typeparam name="TProperty"></typeparam>
    ''' <param name="property"></param>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shared Function GetPropertyName(Of TModel, TProperty)(ByVal [property] As System.Linq.Expressions.Expression(Of Func(Of TModel, TProperty))) As String
        Dim body As System.Linq.Expressions.MemberExpression
        body = [property].Body
        Return body.Member.Name
    End Function
    'COMPREHENSIVE TIME CONVERSION UTILITIES 2

    Public Enum TimeConversionFormat
        HH
        HHmm
        HHmmss
    End Enum

    ''' <summary>
    ''' Accepts a decimal number of hours (can be discrete as in 1.43333) and converts them to a simple time value 1.25
    ''' </summary>
    ''' <param name="pmValue">decimal value to convert</param>
    ''' <param name="pmTimeFormat"></param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertDecimalToTime(ByVal pmValue As Decimal, Optional ByVal pmTimeFormat As TimeConversionFormat = TimeConversionFormat.HHmm) As String
        '*****************************************************************************
        'Purpose: Converts a valid decimal value into a valid time interval string, with hours minutes and seconds.
        '
        'Accepts:
        '	pmValue, the decimal value to convert

        'Returns:
        '	A String value to represent the decimal

        'Dependancies:
        '	None
        '*****************************************************************************
        Dim ConvHours As Integer = 0
        Dim ConvMinutes As Integer = 0
        Dim ConvRemaining As Integer = 0
        Dim ConvYN As Boolean = False
        If pmValue < 0 Then ConvYN = True
        pmValue = Math.Abs(pmValue)
        ConvertDecimalToTime = ""
        If ConvYN = True Then ConvertDecimalToTime = "-"

        Select Case pmTimeFormat
            Case TimeConversionFormat.HH
                'Grab first part as hours
                ConvHours = Convert.ToInt32(Math.Floor(pmValue))
                'Pad with zeroes
                ConvertDecimalToTime += ConvHours.ToString.PadLeft(2, Chr(48))
            Case TimeConversionFormat.HHmm
                'Grab first part as hours
                ConvHours = Convert.ToInt32(Math.Floor(pmValue))
                'Subtract out the hours and multiply the remainder by the correct no of minutes or seconds
                ConvMinutes = Convert.ToInt32(Math.Floor(Math.Round((pmValue - ConvHours) * 60, 2)))
                ConvertDecimalToTime += ConvHours.ToString.PadLeft(2, Chr(48)) & ":" & ConvMinutes.ToString.PadLeft(2, Chr(48))
            Case TimeConversionFormat.HHmmss
                'Grab first part as hours
                ConvHours = Convert.ToInt32(Math.Floor(pmValue))
                'Subtract out the hours and multiply the remainder by the correct no of minutes or seconds
                ConvMinutes = Convert.ToInt32(Math.Floor((pmValue - ConvHours) * 60))
                'If your math is accurrate
                'There should be 0 remaining for seconds since they are the smallest unit of measure
                'This accounts for any rounding errors
                ConvRemaining = Convert.ToInt32(Math.Floor(((pmValue - ConvHours) * 60 - ConvMinutes) * 60))
                ConvertDecimalToTime += ConvHours.ToString.PadLeft(2, Chr(48)) & ":" & ConvMinutes.ToString.PadLeft(2, Chr(48)) & ":" & ConvRemaining.ToString.PadLeft(2, Chr(48))
            Case Else
                ConvertDecimalToTime = ""
        End Select
    End Function

    ''' <summary>
    ''' Accepts a time inteval, like 01:30 which is 1 hours, 30 minutes, and converts them to a decimal (1.5333) which can be used to multiply number of hours by worked hours).
    ''' </summary>
    ''' <param name="pmValue">String value to convert</param>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertTimeToDecimal(ByVal pmValue As String) As Decimal
        Return ConvertTimeToDecimal(pmValue, 4, TimeConversionFormat.HHmm)
    End Function

    ''' <summary>
    ''' Accepts a time inteval, like 01:30 which is 1 hours, 30 minutes, and converts them to a decimal (1.5333) which can be used to multiply number of hours by worked hours).
    ''' </summary>
    ''' <param name="pmValue">String value to convert</param>
    ''' <param name="pmRoundingDecimals">Decimal value to convert</param>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertTimeToDecimal(ByVal pmValue As String, ByVal pmRoundingDecimals As Integer) As Decimal
        Return ConvertTimeToDecimal(pmValue, pmRoundingDecimals, TimeConversionFormat.HHmm)
    End Function
    Public Shared Function ConvertTimeToDecimal(ByVal pmValue As String, ByVal pmRoundingDecimals As Integer, ByVal pmTimeFormat As TimeConversionFormat) As Decimal
        '*****************************************************************************
        'Purpose: Accepts a time inteval, like 01:30 which is 1 hours, 30 minutes, and converts them to a decimal (1.5333) which can be used to multiply number of hours by worked hours).

        '	pmValue, the time value to convert
        '	pmTimeFormat, The format the time is stored in (currently: HH or HH:mm or HH:mm:ss)
        '	pmRoundingDecimals, The number of digitas past zero to round to.

        'Returns:
        '	A Decimal value to represent the time, rounded to the defined number of Rounding Decimals.

        'Dependancies:
        '	None
        '*****************************************************************************
        Dim pmTime() As String
        Dim ConvHours, ConvMinutes, ConvSeconds As Decimal
        Dim ConvYN As Boolean
        If Not pmValue.Contains(":") AndAlso Not IsNumeric(pmValue) Then pmValue &= " 00:00"
        If pmValue.Contains(" ") Then
            pmTime = pmValue.Split(" "c)(1).Split(":"c)
        Else
            pmTime = pmValue.Split(":"c)
        End If
        'bad data
        If pmTime.Length = 0 Then Return 0
        'empty string
        If pmValue.Length = 0 Then Return 0
        ConvertTimeToDecimal = 0
        ConvYN = False
        If pmValue.Substring(0, 1) = "-" Then ConvYN = True
        Select Case pmTimeFormat
            Case TimeConversionFormat.HH
                'Grab first part as hours
                ConvHours = Math.Abs(CInt(pmTime(0)))
                'There are no minutes, so assign 0
                ConvMinutes = 0
                'There are no seconds, so assign 0
                ConvSeconds = 0
            Case TimeConversionFormat.HHmm
                'Grab first part as hours
                ConvHours = Math.Abs(CInt(pmTime(0)))
                'Convert minutes to their decimal equivalent of hours worked in minutes and seconds converted to minutes
                'Multiplying timeworked (as decimal) by NoHrs gives the hours to charge the client.
                If pmTime.Length = 2 Then
                    ConvMinutes = Convert.ToDouble(CDec(pmTime(1))) / 60
                Else
                    ConvMinutes = 0
                End If
            Case TimeConversionFormat.HHmmss
                'Grab first part as hours
                ConvHours = Math.Abs(CInt(pmTime(0)))
                'Convert minutes to their decimal equivalent of hours worked in minutes and seconds converted to minutes
                'Multiplying timeworked (as decimal) by NoHrs gives the hours to charge the client.
                If pmTime.Length >= 2 Then
                    ConvMinutes = Convert.ToDouble(CDec(pmTime(1))) / 60
                Else
                    ConvMinutes = 0
                End If
                If pmTime.Length = 3 Then
                    ConvSeconds = CDec(pmTime(2)) / 3600
                Else
                    ConvSeconds = 0
                End If
        End Select
        If ConvYN Then
            ConvertTimeToDecimal = (-1) * Math.Round(ConvHours + ConvMinutes + ConvSeconds, pmRoundingDecimals)
        Else
            ConvertTimeToDecimal = Math.Round(ConvHours + ConvMinutes + ConvSeconds, pmRoundingDecimals)
        End If
    End Function
End Class
