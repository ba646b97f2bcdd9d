''' <summary>
''' Resolves lexicon keys and exception codes to display text, from the lexicon or from resources,
''' and exposes the database lexicon as a dictionary.
''' </summary>
Public Interface ILexicon
    Function GetExceptionMessage(ByVal ExceptionCode As String) As String
    Function GetLexiconText(ByVal LexiconKey As String) As String
    Function GetResourcesOrigionalText(ByVal LexiconKey As String) As String
    Function GetResourcesOrigionalExceptionMessage(ByVal ExceptionCode As String) As String
    Function GetDBLexicon() As Dictionary(Of String, LexiconItem)
End Interface
