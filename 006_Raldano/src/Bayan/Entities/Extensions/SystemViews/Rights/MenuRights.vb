' Encodes menu rights as a string with one decimal digit per menu position. Each digit is read
' through its four-character binary form: the low three bits grant add (1), edit (2) and delete
' (4), and any of these also grants view, while 8 alone means view only. The constructor decodes
' one digit, GetMenuRightByMenuIndex reads a position and SetMenuRight writes one.
' ORLogicOperation merges two strings position by position, handling 8 and 9 before the bitwise
' OR.
Imports Raldano.Core
Namespace Bayan.Entities.Extensions.SystemViews.Rights
    Public Class MenuRights
        Implements IUserRightsOptions

        Public Property CanAdd As Boolean Implements IUserRightsOptions.CanAdd
        Public Property CanEdit As Boolean Implements IUserRightsOptions.CanEdit
        Public Property CanDelete As Boolean Implements IUserRightsOptions.CanDelete
        Public Property CanView As Boolean Implements IUserRightsOptions.CanView
        ''' <summary>
        ''' None of the members below assign CanPrint, so it stays False on every instance built
        ''' here.
        ''' </summary>
        Public Property CanPrint As Boolean Implements IUserRightsOptions.CanPrint

        Public Sub New()
        End Sub
        ''' <summary>
        ''' Reads the binary form from the right: the last character sets CanAdd, the one before it
        ''' CanEdit and the next CanDelete, while the first is ignored. For example, 5 gives "0101",
        ''' so add and delete are set, and 9 gives "1001", which is add only. Digits outside 0–9
        ''' give an empty string, and the indexing below then throws.
        ''' </summary>
        Public Sub New(ByVal pmRightValue As Integer)
            If pmRightValue = 8 Then
                Me.CanView = True
                Me.CanAdd = False
                Me.CanEdit = False
                Me.CanDelete = False
                Exit Sub
            End If

            Dim sValue As String = IntegerToBinary(pmRightValue)

            ' Each character is converted to Integer and then implicitly to Boolean, so "1" is
            ' True and "0" is False.
            Me.CanAdd = CInt(sValue(3).ToString())
            Me.CanEdit = CInt(sValue(2).ToString())
            Me.CanDelete = CInt(sValue(1).ToString())

            If Me.CanAdd OrElse Me.CanEdit OrElse Me.CanDelete Then
                Me.CanView = True
            End If
        End Sub

        ''' <summary>
        ''' An index of -1, a Nothing string, an index past the end or a blank character each return
        ''' an instance with every flag False. For example, index 1 of "0580" is "5", which gives
        ''' add, delete and view.
        ''' </summary>
        Public Shared Function GetMenuRightByMenuIndex(ByVal MenuIndex As Integer, ByVal RightsBitString As String) As MenuRights
            Dim Result As New MenuRights
            Dim sRight As String = ""
            If MenuIndex = -1 Then
                Return Result
            End If
            If RightsBitString Is Nothing Then
                Return Result
            End If

            If MenuIndex <= RightsBitString.Length - 1 Then
                sRight = RightsBitString.Substring(MenuIndex, 1)
            End If
            If Not String.IsNullOrWhiteSpace(sRight) Then
                Result = New MenuRights(CInt(sRight))
            End If
            Return Result
        End Function
        ''' <summary>
        ''' A short or empty string is first right-padded with '0', which decodes to no rights, so
        ''' that the position exists. For example, "05" with index 3 and value 7 becomes "0500",
        ''' then "0507". The value's full text replaces exactly one character, so single digits are
        ''' expected.
        ''' </summary>
        Public Shared Sub SetMenuRight(ByVal MenuIndex As Integer, ByVal NewRightValue As Integer, ByRef OriginalRightsBitString As String)
            If String.IsNullOrEmpty(OriginalRightsBitString) OrElse OriginalRightsBitString.Length <= MenuIndex Then
                OriginalRightsBitString = If(OriginalRightsBitString, "").PadRight(MenuIndex + 1, "0"c)
            End If
            OriginalRightsBitString = OriginalRightsBitString.Substring(0, MenuIndex) & NewRightValue & OriginalRightsBitString.Substring(MenuIndex + 1)
        End Sub
        ''' <summary>
        ''' 'convert integer value to binary number as string
        ''' </summary>
        ''' <param name="Value"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function IntegerToBinary(ByVal Value As Integer) As String
            Select Case Value
                Case 0
                    Return "0000"
                Case 1
                    Return "0001"
                Case 2
                    Return "0010"
                Case 3
                    Return "0011"
                Case 4
                    Return "0100"
                Case 5
                    Return "0101"
                Case 6
                    Return "0110"
                Case 7
                    Return "0111"
                Case 8
                    Return "1000"
                Case 9
                    Return "1001"
                Case Else
                    Return ""
            End Select
        End Function

        Private Shared Function BinaryToInteger(ByVal Value As String) As Integer
            Select Case Value
                Case "0000"
                    Return 0
                Case "0001"
                    Return 1
                Case "0010"
                    Return 2
                Case "0011"
                    Return 3
                Case "0100"
                    Return 4
                Case "0101"
                    Return 5
                Case "0110"
                    Return 6
                Case "0111"
                    Return 7
                Case "1000"
                    Return 8
                Case "1001"
                    Return 9
                Case Else
                    Return 0
            End Select
        End Function

        ''' <summary>
        ''' Return OR Logic Operation for two Binary number IE. 010001010101 
        ''' </summary>
        ''' <param name="FirstRightsBitString"></param>
        ''' <param name="SecondRightsBitString"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function ORLogicOperation(ByVal FirstRightsBitString As String, ByVal SecondRightsBitString As String) As String
            ' The shorter string is padded with '0' so that every position has a partner. For
            ' example, "52" and "3" become "52" and "30"; 5 OR 3 is 7 and 2 OR 0 is 2, giving
            ' "72".
            FirstRightsBitString = FirstRightsBitString.Trim()
            SecondRightsBitString = SecondRightsBitString.Trim()
            Dim MaxLength As Integer = FirstRightsBitString.Length
            If SecondRightsBitString.Length > MaxLength Then
                MaxLength = SecondRightsBitString.Length
            End If

            FirstRightsBitString = FirstRightsBitString.PadRight(MaxLength, "0"c)
            SecondRightsBitString = SecondRightsBitString.PadRight(MaxLength, "0"c)

            Dim Result As String = ""
            Dim singleResu As String
            For i As Integer = 0 To MaxLength - 1
                singleResu = ORLogicOperationForSingleRight(CInt(FirstRightsBitString(i).ToString()), CInt(SecondRightsBitString(i).ToString())).ToString()
                Result = Result & (singleResu)
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Return OR Logic Operation for two Integer number for one Right 
        ''' </summary>
        ''' <param name="FirstRight">ex. 0,1,2,3,4,5,6,7,8,9</param>
        ''' <param name="SecondRight">ex. 0,1,2,3,4,5,6,7,8,9</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function ORLogicOperationForSingleRight(ByVal FirstRight As Integer, ByVal SecondRight As Integer) As Integer
            ' If either digit is 8, the other digit wins unless it is 0 or also 8, in which case
            ' the result is 8. When both are 8, the filtered sequence is empty and SingleOrDefault
            ' yields 0.
            Dim Rights() As Integer = New Integer(1) {}
            Rights(0) = FirstRight
            Rights(1) = SecondRight
            If Rights.Contains(8) Then
                Dim ResStar As Integer = (From i In Rights Where i <> 8 Select i).SingleOrDefault
                If ResStar = 0 Then
                    Return 8
                Else
                    Return ResStar
                End If
            End If

            ' 9 decodes to add only, so it merges as 1 and stays 9 when nothing more is granted.
            If Rights.Contains(9) Then
                ' For example, 9 with 4 merges as 1 with 4, giving 5, while 9 with 0 gives 1,
                ' which is reported as 9.
                Dim ResNine As Integer = ORLogicOperationForSingleRight(If(FirstRight = 9, 1, FirstRight), If(SecondRight = 9, 1, SecondRight))
                Return If(ResNine = 1, 9, ResNine)
            End If

            Dim FirstRightsBitString As String = IntegerToBinary(FirstRight)
            Dim SecondRightsBitString As String = IntegerToBinary(SecondRight)

            Dim arr1 = New System.Collections.BitArray((From a In FirstRightsBitString Select CBool(a.ToString())).ToArray())
            Dim arr2 = New System.Collections.BitArray((From a In SecondRightsBitString Select CBool(a.ToString())).ToArray())
            ' Or changes arr1 in place and returns it. Both arrays have length 4 and follow string
            ' order, so their positions line up.
            Dim arrResult As System.Collections.BitArray = arr1.Or(arr2)
            ' CInt(True) is -1 in Visual Basic, so Abs turns each bit into "1" or "0".
            Dim x() As String = (From a In arrResult Select CStr(System.Math.Abs(CInt(a)))).ToArray()
            Dim singleResult As String = String.Concat(x)


            ' OR of two digits from 0–7 stays within 0–7, so the table always matches; 2 OR 4
            ' gives "0110", which is 6.
            Dim IntegerResult As Integer = BinaryToInteger(singleResult)

            Return IntegerResult
        End Function

    End Class
End Namespace
