Namespace Daltedex.Business.TK.Reports

    Partial Public Module StaticReports

        ''' <summary>
        ''' A time of day written as text ("08:30", "8:30:15") as a TimeSpan, for IsPrior; text that
        ''' is no time throws FormatException.
        ''' </summary>
        Public Function CTimeSpan(ByVal Value As String) As TimeSpan
            Return TimeSpan.Parse(Value, Globalization.CultureInfo.InvariantCulture)
        End Function

    End Module

End Namespace
