''' <summary>
''' Abstract exception base that derived types identify by an ErrorNo string, carrying keyword and
''' parameter arrays plus a list of ExceptionKeyWord entries that each flag whether the keyword is
''' already translated.
''' </summary>
Public MustInherit Class ExceptionsBase
    Inherits Exception
    ''' <summary>
    ''' Must return composed string of keywords. 
    ''' </summary>
    ''' <returns> String </returns>
    Public MustOverride ReadOnly Property ErrorNo() As String


    Protected Sub New()
        ' Only the keyword list is created here, so entries can be added at once; Keywords and
        ' Params stay Nothing until assigned.
        Me.ExceptionKeyWords = New List(Of ExceptionKeyWord)
    End Sub
    Public Property ExceptionKeyWords As List(Of ExceptionKeyWord)
    Public Property Keywords() As String()
    Public Property Params() As String()

    Public Overridable Function MessagePrefix() As String
        Return ""
    End Function
End Class

Public Class ExceptionKeyWord
    Public Property KeyWord As String
    ''' <summary>
    ''' Defaults to False when built through the one-argument constructor.
    ''' </summary>
    Public Property IsTranslated As Boolean = False
    Public Sub New(ByVal KeyWord As String)
        Me.KeyWord = KeyWord
    End Sub
    Public Sub New(ByVal KeyWord As String, ByVal IsTranslated As Boolean)
        Me.KeyWord = KeyWord
        Me.IsTranslated = IsTranslated
    End Sub
End Class
