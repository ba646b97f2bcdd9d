' Turns text into an identifier of ASCII letters, digits and underscores; Remove records each
' original-to-cleaned pair in this instance's dictionary, which GetOrginalTextMapping reads back
' for texts Remove already saw.
Imports System.Text.RegularExpressions

Namespace Daltedex.Business.Reports
Public Class SpecialCharactersRemover
    Private MappingDictionary As Dictionary(Of String, String)

    Public Sub New()
        MappingDictionary = New Dictionary(Of String, String)
    End Sub

    ''' <summary>
    ''' Returns Nothing when the text was never passed to Remove on this instance.
    ''' </summary>
    Public Function GetOrginalTextMapping(InputString As String) As String
        Dim OrignalText As String
        OrignalText = Nothing
        Me.MappingDictionary.TryGetValue(InputString, OrignalText)
        Return OrignalText
    End Function

    Public Function Remove(InputString As String) As String
        Dim OldInputString As String
        OldInputString = InputString
        Dim rgx As New Regex("[a-zA-Z0-9_]")
        Dim tmpRgx As New Regex("[a-zA-Z_]")
        If InputString.Length > 0 Then
            ' A leading digit or symbol becomes an underscore, so "9ab" gives "_ab".
            If Not tmpRgx.IsMatch(CStr(InputString.Chars(0))) Then
                InputString = "_" + InputString.Substring(1)
            End If
        End If
        ' Keeps only the disallowed characters, and each one is then replaced everywhere, so "a-b
        ' c" gives "a_b_c".
        Dim test As String = rgx.Replace(InputString, "")
        For Each c As Char In test.ToCharArray()
            InputString = InputString.Replace(CStr(c), "_")
        Next
        ' Maps the text passed in to its cleaned text; a repeated text overwrites its entry.
        MappingDictionary(OldInputString) = InputString
        Return InputString
    End Function
End Class
End Namespace
