' Lists the twelve month names in a default and an alternate culture. Each instance reads one
' resource key for both cultures, and GetAll creates months 1 to 12 in order.
Imports Raldano.Bayan.Resources
Imports System.Xml.Linq
Namespace Bayan.Entities.Extensions
  Namespace SystemViews
    Public Class MonthName

      Public Sub New(MonthNumber As Integer, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
        Dim resourceType As ResourceType = Resources.ResourceType.MonthName
        Me.MonthNumber = MonthNumber
        ' The key is "I" plus the month number padded to two digits: 7 gives "I07", and 12 stays
        ' "I12".
        Me.MonthName = ResourceManager.GetResourceValue(resourceType, "I" & MonthNumber.ToString.PadLeft(2, "0"), DefaultLanguageCultureCode)
        Me.MonthNameAlternate = ResourceManager.GetResourceValue(resourceType, "I" & MonthNumber.ToString.PadLeft(2, "0"), AlternateLanguageCultureCode)
      End Sub
      Public Property MonthNumber As Integer
      Public Property MonthName As String
      Public Property MonthNameAlternate As String
      Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of MonthName)

        Dim ResultList As New List(Of MonthName)
        Dim Item As MonthName

        ' Returns twelve items whose MonthNumber runs from 1 to 12 in list order.
        For I As Integer = 1 To 12
          item = New MonthName(I, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
          ResultList.Add(Item)
        Next
        Return ResultList

      End Function

    End Class
  End Namespace
End Namespace
