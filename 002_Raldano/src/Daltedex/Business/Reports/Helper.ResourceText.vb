' The helpers call the lexicon's enum-text look-up unqualified (GetResourceText(Of T)(value)); it is
' Lexicon's shared function, reached here under that name.
Namespace Daltedex.Business.Reports
Partial Public Module Helper

    ''' <summary>The lexicon text of an enum value (Lexicon.GetResourceText).</summary>
    Public Function GetResourceText(Of T)(ByVal EnumValue As Object) As String
        Return Lexicon.GetResourceText(Of T)(EnumValue)
    End Function

End Module
End Namespace
