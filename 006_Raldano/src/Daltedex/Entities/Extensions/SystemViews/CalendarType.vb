' Represents the calendar types, each with a numeric ID and names in a default language and an
' alternate language. The parameterized constructor builds a resource key from the ID and looks up
' both names through ResourceManager. GetAll creates IDs 1 to 3 this way. The parameterless
' constructor leaves every property at its default, and nothing in this file sets ClusterCode.
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Entities.Extensions.SystemViews
    Public Class CalendarType
        Public Property ClusterCode As String
        Public Property CalendarTypeID As Integer
        Public Property CalendarTypeName As String
        Public Property CalendarTypeNameAlternate As String

        Public Sub New()
        End Sub

        Public Sub New(CalendarTypeID As Integer, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
            Dim ResourceType As Daltedex.Resources.ResourceType = Daltedex.Resources.ResourceType.CalendarType
            Me.CalendarTypeID = CalendarTypeID
            ' The key is "I" followed by the ID padded to two digits, so ID 3 gives "I03". ID 123
            ' gives "I123" because PadLeft only pads and never truncates.
            CalendarTypeName = ResourceManager.GetResourceValue(ResourceType, "I" & CalendarTypeID.ToString.PadLeft(2, "0"c), DefaultLanguageCultureCode)
            CalendarTypeNameAlternate = ResourceManager.GetResourceValue(ResourceType, "I" & CalendarTypeID.ToString.PadLeft(2, "0"c), AlternateLanguageCultureCode)
        End Sub

        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of CalendarType)
            Dim ReturnValues As New List(Of CalendarType)
            Dim CalendarType As New CalendarType(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ReturnValues.Add(CalendarType)
            CalendarType = New CalendarType(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ReturnValues.Add(CalendarType)
            CalendarType = New CalendarType(3, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ReturnValues.Add(CalendarType)
            Return ReturnValues
        End Function

    End Class
End Namespace
