Namespace Bayan.Entities.Extensions
''' <summary>
''' A reversible text transform. The input gets KeyWord appended and is then reversed. Characters at
''' even positions are followed by those at odd positions, and PrefixWord is put in front.
''' UnScramble undoes these steps in reverse order.
''' </summary>
Public Class Scrambler

    Private Const PrefixWord As String = "$$$"
    Private Const KeyWord As String = "A$2*"

    Public Shared Function IsScrambled(pmWord As String) As Boolean
        Try
            ' A word no longer than the prefix is never treated as scrambled. When an exception is
            ' caught, the function falls through and returns False.
            If pmWord.Length <= PrefixWord.Length Then
                Return False
            End If
            Return (pmWord.Substring(0, PrefixWord.Length).ToUpper = PrefixWord.ToUpper)
        Catch ex As Exception
        End Try
    End Function

    Public Shared Function Scramble(pmWord As String) As String
        Try

            ' Blank input returns an empty string. A Nothing input throws on Trim, is caught, and
            ' the function returns Nothing.
            If pmWord.Trim = "" Then
                Return ""
            End If

            pmWord = pmWord & KeyWord

            Dim ReversedWord As String = ReverseLetters(pmWord)

            Dim EvenWord As String = ""
            Dim OddWord As String = ""
            Dim ScrambledWord As String = ""
            Dim ReversedCharArray As Char() = ReversedWord.ToCharArray
            Dim Remainder As Long
            For i As Integer = 0 To ReversedCharArray.GetUpperBound(0)
                ' The remainder picks the half each character goes to. For example, reversed
                ' "pqrst" gives "prt" followed by "qs".
                Math.DivRem(i, 2, Remainder)
                If Remainder = 0 Then
                    EvenWord &= ReversedCharArray(i)
                Else
                    OddWord &= ReversedCharArray(i)
                End If
            Next
            ScrambledWord = PrefixWord & EvenWord & OddWord

            Return ScrambledWord
        Catch ex As Exception
        End Try
    End Function

    Public Shared Function UnScramble(pmWord As String) As String
        Try
            Dim Firstpart As String = ""
            Dim Secondpart As String = ""
            Dim UnScrambledWord As String = ""

            ' Drops three leading characters, which matches the length of PrefixWord.
            pmWord = pmWord.Substring(3, pmWord.Length - 3)

            Dim WordCharArray As Char() = pmWord.ToCharArray

            ' The even half is the longer one when the length is odd. For 5 characters,
            ' Ceiling(2.5) = 3, so "prtqs" splits into "prt" and "qs".
            Dim NoOfCharactersFromFirstpart As Integer = Math.Ceiling(WordCharArray.Length / 2)

            Firstpart = pmWord.Substring(0, NoOfCharactersFromFirstpart)
            Secondpart = pmWord.Substring(NoOfCharactersFromFirstpart, Len(pmWord) - NoOfCharactersFromFirstpart)

            Dim FirstPartArray As Char() = Firstpart.ToCharArray
            Dim SecondPartArray As Char() = Secondpart.ToCharArray

            ' Interleaving the halves gives back "pqrst". Reversing it and cutting KeyWord's
            ' length from the end then restores the original word.
            For i As Integer = 0 To FirstPartArray.GetUpperBound(0)
                UnScrambledWord &= FirstPartArray(i)

                If i < SecondPartArray.Length Then
                    UnScrambledWord &= SecondPartArray(i)
                End If

            Next

            UnScrambledWord = ReverseLetters(UnScrambledWord)
            UnScrambledWord = UnScrambledWord.Substring(0, UnScrambledWord.Length - KeyWord.Length)
            Return UnScrambledWord
        Catch ex As Exception
        End Try
    End Function

    Private Shared Function ReverseLetters(pmWord As String) As String
        Try
            Dim StartPosition As Integer = 0
            Dim ReveresWord As String = ""


            StartPosition = pmWord.Length - 1

            ' Builds the result by appending characters from the last index down to 0.
            While StartPosition >= 0
                ReveresWord &= pmWord.Substring(StartPosition, 1)
                StartPosition += -1
            End While

            Return ReveresWord
        Catch ex As Exception
        End Try
    End Function

End Class
End Namespace
