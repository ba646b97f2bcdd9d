' Supplies notification methods with names in a default and an alternate culture. Each instance
' looks up a two-digit "I" key in the NotificationMethods resources for both cultures, and GetAll
' returns the methods with IDs 1 and 2.
Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions
  Namespace SystemViews
    Public Class NotificationMethod

      Public Sub New(NotificationMethodID As Integer, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
        Dim resourceType As ResourceType = Resources.ResourceType.NotificationMethods
        Me.NotificationMethodID = NotificationMethodID
        ' ID 1 reads key "I01"; the same key is read again for the alternate culture on the next
        ' line.
        Me.NotificationMethodName = ResourceManager.GetResourceValue(resourceType, "I" & NotificationMethodID.ToString.PadLeft(2, "0"), DefaultLanguageCultureCode)
        Me.NotificationMethodNameAlternate = ResourceManager.GetResourceValue(resourceType, "I" & NotificationMethodID.ToString.PadLeft(2, "0"), AlternateLanguageCultureCode)
      End Sub
      Public Property NotificationMethodID As Integer
      Public Property NotificationMethodName As String
      Public Property NotificationMethodNameAlternate As String
      ''' <summary>
      ''' Nullable, and neither the constructor nor GetAll assigns it, so items from this class
      ''' start with no lifetime.
      ''' </summary>
      Public Property NotificationLifeTime As Integer?

      Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of NotificationMethod)

        Dim ResultList As New List(Of NotificationMethod)
        Dim item As NotificationMethod

        item = New NotificationMethod(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        ResultList.Add(item)
        item = New NotificationMethod(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        ResultList.Add(item)

        Return ResultList

      End Function

    End Class
  End Namespace
End Namespace
