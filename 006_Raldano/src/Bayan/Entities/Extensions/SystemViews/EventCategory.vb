' Builds the fixed list of event categories, each holding its numeric ID, a name for a default
' culture and an alternate culture, and an EventNature code. The constructor looks up both names
' from the system lookups resource using only the ID. GetAll then creates IDs 1 through 12 in
' order and sets EventNature on each one afterwards, because the constructor leaves that property
' at zero.
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews
''' <summary>
''' A class for holding EventCategory's localized metadata
''' </summary>
Public Class EventCategory
    Public Property EventCategoryID As Int32
    Public Property EventCategoryName As String
    Public Property EventCategoryNameAlternate As String
    Public Property EventNature As Int32
    ''' <summary>
    ''' Both names share one resource key: "I" followed by the ID padded on the left with zeros to
    ''' two digits. So ID 7 reads key "I07" and ID 12 reads "I12", while an ID of 100 or more gets
    ''' no padding and gives a three-digit key. Only the culture code differs between the two
    ''' lookups.
    ''' </summary>
    Public Sub New(EventCategoryID As Integer, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
        Dim ResourceType As ResourceType = ResourceType.SystemLookupsResource
        Me.EventCategoryID = EventCategoryID
        Me.EventCategoryName = ResourceManager.GetResourceValue(ResourceType, "I" & CStr(EventCategoryID).PadLeft(2, "0"), DefaultLanguageCultureCode)
        Me.EventCategoryNameAlternate = ResourceManager.GetResourceValue(ResourceType, "I" & CStr(EventCategoryID).PadLeft(2, "0"), AlternateLanguageCultureCode)
    End Sub

    ''' <summary>
    ''' Returns a new list on every call. EventNature is 2 for IDs 4, 8 and 10, and 1 for the other
    ''' nine. Adding a category means adding a matching "Inn" resource entry as well as a block
    ''' here.
    ''' </summary>
    Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of EventCategory)
        Dim EventCategoryList As New List(Of EventCategory)
        Dim EventCategoryHolder As EventCategory
        EventCategoryHolder = New EventCategory(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        EventCategoryHolder.EventNature = 1
        EventCategoryList.Add(EventCategoryHolder)

        EventCategoryHolder = New EventCategory(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        EventCategoryHolder.EventNature = 1
        EventCategoryList.Add(EventCategoryHolder)

        EventCategoryHolder = New EventCategory(3, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        EventCategoryHolder.EventNature = 1
        EventCategoryList.Add(EventCategoryHolder)

        EventCategoryHolder = New EventCategory(4, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        EventCategoryHolder.EventNature = 2
        EventCategoryList.Add(EventCategoryHolder)

        EventCategoryHolder = New EventCategory(5, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        EventCategoryHolder.EventNature = 1
        EventCategoryList.Add(EventCategoryHolder)

        EventCategoryHolder = New EventCategory(6, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        EventCategoryHolder.EventNature = 1
        EventCategoryList.Add(EventCategoryHolder)

        EventCategoryHolder = New EventCategory(7, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        EventCategoryHolder.EventNature = 1
        EventCategoryList.Add(EventCategoryHolder)

        EventCategoryHolder = New EventCategory(8, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        EventCategoryHolder.EventNature = 2
        EventCategoryList.Add(EventCategoryHolder)

        EventCategoryHolder = New EventCategory(9, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        EventCategoryHolder.EventNature = 1
        EventCategoryList.Add(EventCategoryHolder)

        EventCategoryHolder = New EventCategory(10, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        EventCategoryHolder.EventNature = 2
        EventCategoryList.Add(EventCategoryHolder)

        EventCategoryHolder = New EventCategory(11, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        EventCategoryHolder.EventNature = 1
        EventCategoryList.Add(EventCategoryHolder)

        EventCategoryHolder = New EventCategory(12, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        EventCategoryHolder.EventNature = 1
        EventCategoryList.Add(EventCategoryHolder)

        Return EventCategoryList
    End Function
End Class
End Namespace
