' Produces the fixed set of month-days modes, each pairing a code with its name in two cultures.
' The constructor looks up one resource key under both culture codes, and GetAll builds the four
' known codes in order.
Imports Raldano.Bayan.Resources
Imports System.Xml.Linq
Namespace Bayan.Entities.Extensions
  Namespace SystemViews
    Public Class MonthDaysMode

      Public Sub New(MonthDaysModeCode As String, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
        Dim resourceType As ResourceType = Resources.ResourceType.MonthDaysModeArb
        Me.MonthDaysModeCode = MonthDaysModeCode
        ' The key is the code prefixed with "M_", so code "3" reads "M_3"; the next line reads the
        ' same key for the alternate culture.
        Me.MonthDaysModeName = ResourceManager.GetResourceValue(resourceType, "M_" & MonthDaysModeCode, DefaultLanguageCultureCode)
        Me.MonthDaysModeNameAlternate = ResourceManager.GetResourceValue(resourceType, "M_" & MonthDaysModeCode, AlternateLanguageCultureCode)
      End Sub
      Public Property MonthDaysModeCode As String
      Public Property MonthDaysModeName As String
      Public Property MonthDaysModeNameAlternate As String
      Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of MonthDaysMode)

        Dim ResultList As New List(Of MonthDaysMode)
        Dim item As MonthDaysMode
        ' Codes are the strings "1" to "4", returned in that order.
        item = New MonthDaysMode("1", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        ResultList.Add(item)
        item = New MonthDaysMode("2", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        ResultList.Add(item)
        item = New MonthDaysMode("3", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        ResultList.Add(item)
        item = New MonthDaysMode("4", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        ResultList.Add(item)
        Return ResultList

      End Function

    End Class
  End Namespace
End Namespace
