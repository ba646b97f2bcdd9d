Namespace Daltedex.Entities.Extensions.SystemViews.Rights
''' <summary>
''' Wraps a per-user string in which the character at position N holds the flag with Index N;
''' follows Bayan's UserFlags, with only the two named flags that the Daltedex business files read.
''' </summary>
Public Class UserFlags
    Public Property FlagsBitString As String
    Public Sub New(FlagsBitString As String)
        Me.FlagsBitString = FlagsBitString
    End Sub
    ''' <summary>
    ''' The two flags the Daltedex HR and TK read by name. The Daltedex line has no flags list that gives
    ''' their positions, so they sit where the Bayan line's flag properties put them (12th and 13th,
    ''' counting from 0: 11 and 12).
    ''' </summary>
    Public ReadOnly Property CanBlockTimekeeping As Boolean
        Get
            Return GetFlagValueByFlagIndex(11, If(FlagsBitString, ""))
        End Get
    End Property
    Public ReadOnly Property CanBlockHumanResources As Boolean
        Get
            Return GetFlagValueByFlagIndex(12, If(FlagsBitString, ""))
        End Get
    End Property
    Public Shared Function GetFlagValueByFlagIndex(ByVal FlagIndex As Integer, ByVal FlagsBitString As String) As Boolean
        Dim FlagValue As String = ""

        If FlagIndex <= FlagsBitString.Length - 1 Then FlagValue = FlagsBitString.Substring(FlagIndex, 1)
        GetFlagValueByFlagIndex = False

        If Not String.IsNullOrWhiteSpace(FlagValue) Then
            GetFlagValueByFlagIndex = CBool(FlagValue)
        End If

    End Function
    ''' <summary>
    ''' A short or Nothing string is first padded with "0" to length FlagIndex + 1, then the
    ''' character at FlagIndex is replaced. Math.Abs stores -1 as "1". Keep NewFlagValue in 0 to 9,
    ''' because a multi-digit value inserts extra characters and shifts every later flag. For
    ''' example, "01" with index 4 and value 1 becomes "01000", then "01001".
    ''' </summary>
    Public Shared Sub SetFlagValue(ByVal FlagIndex As Integer, ByVal NewFlagValue As Integer, ByRef OriginalFlagsBitString As String)
        If String.IsNullOrEmpty(OriginalFlagsBitString) OrElse OriginalFlagsBitString.Length <= FlagIndex Then OriginalFlagsBitString = If(OriginalFlagsBitString, "").PadRight(FlagIndex + 1, CChar("0"))
        OriginalFlagsBitString = OriginalFlagsBitString.Substring(0, FlagIndex) & CStr(Math.Abs(NewFlagValue)) & OriginalFlagsBitString.Substring(FlagIndex + 1)
    End Sub
End Class
End Namespace
