' An error that names an entity in use and the entries where it occurs. The four-argument
' constructor keeps all four values and adds them as four keywords, in order. The last keyword is
' a shortened, comma-joined list of the occurrence keys. ErrorNo returns I00023 when
' EntityInUseName is set, and I00039 when it is null or empty, as it is after the parameterless
' constructor.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class EntityInUseException
    Inherits Raldano.Core.ExceptionsBase

    Public Property EntityInUseName As String

    Public Property EntityKeyValue As String

    Public Property OccuranceEntityName As String

    Public Property OccuranceEntityKeyValues As List(Of String) = New List(Of String)
    Public Sub New()
    End Sub


    Public Sub New(pmEntityInUseName As String, pmEntityKeyValue As String, pmOccuranceEntityName As String, pmOccuranceEntityKeyValues As List(Of String))
        EntityInUseName = pmEntityInUseName
        EntityKeyValue = pmEntityKeyValue
        OccuranceEntityName = pmOccuranceEntityName
        OccuranceEntityKeyValues = pmOccuranceEntityKeyValues
        ExceptionKeyWords.Add(New ExceptionKeyWord(pmEntityInUseName, True))
        ExceptionKeyWords.Add(New ExceptionKeyWord(pmEntityKeyValue))
        ExceptionKeyWords.Add(New ExceptionKeyWord(pmOccuranceEntityName, True))
        ' The helper declares no return type, so it returns Object, hence the CStr before the
        ' keyword is built.
        ExceptionKeyWords.Add(New ExceptionKeyWord(CStr(GetOccuranceEntityKeyValuesString(pmOccuranceEntityKeyValues))))
    End Sub


    Public Overrides ReadOnly Property ErrorNo As String
        Get
            If (String.IsNullOrEmpty(EntityInUseName)) Then
                Return "I00039"
            End If
            Return "I00023"
        End Get
    End Property

    Private Function GetOccuranceEntityKeyValuesString(pmOccuranceEntityKeyValues As List(Of String))

        Dim mOccuranceEntityKeyValuesStirng As String = ""

        If (pmOccuranceEntityKeyValues.Count > 0) Then
            ' Keeps at most three keys and then appends "..."; for example, A,B,C,D,E becomes
            ' "A,B,C,...". ToList makes a new list, so the stored OccuranceEntityKeyValues
            ' property is not shortened.
            If (pmOccuranceEntityKeyValues.Count > 3) Then
                pmOccuranceEntityKeyValues = pmOccuranceEntityKeyValues.Take(3).ToList
                pmOccuranceEntityKeyValues.Add("...")
            End If

            For mOccuranceEntityKeyValueItr As Integer = 0 To pmOccuranceEntityKeyValues.Count - 1
                mOccuranceEntityKeyValuesStirng += pmOccuranceEntityKeyValues(mOccuranceEntityKeyValueItr) + ","
            Next
            ' Drops the trailing comma the loop leaves behind. This runs only when at least one
            ' key exists, so Substring never gets a negative length.
            mOccuranceEntityKeyValuesStirng = mOccuranceEntityKeyValuesStirng.Substring(0, mOccuranceEntityKeyValuesStirng.Length - 1)
        End If

        Return mOccuranceEntityKeyValuesStirng
    End Function
End Class
End Namespace
