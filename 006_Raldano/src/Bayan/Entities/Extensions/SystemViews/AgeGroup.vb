' Builds the fixed age-group entries, with display names taken from the resource store in two
' cultures. The constructor looks up both names for one code. GetAll creates the three known codes
' in a set order and gives each an age limit.
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews
Public Class AgeGroup
    Public Property AgeGroupCode As String
    Public Property AgeGroupName As String
    Public Property AgeGroupNameAlternate As String
    Public Property AgeLimit As Decimal
    ''' <summary>
    ''' Both names use the same resource type and code and differ only in the culture passed.
    ''' </summary>
    Sub New(ByVal AgeGroupCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
        Dim rt As ResourceType = ResourceType.AgeGroup

        Me.AgeGroupCode = AgeGroupCode

        AgeGroupName = ResourceManager.GetResourceValue(rt, AgeGroupCode, DefaultLanguageCultureCode)
        AgeGroupNameAlternate = ResourceManager.GetResourceValue(rt, AgeGroupCode, AlternateLanguageCultureCode)
    End Sub
    Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of AgeGroup)
        Dim lst As New List(Of AgeGroup)
        Dim a As AgeGroup

        a = New AgeGroup("A", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        ' Limits are set only after construction, so a group made directly with the constructor
        ' keeps AgeLimit at zero.
        a.AgeLimit = 99
        lst.Add(a)

        a = New AgeGroup("C", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        a.AgeLimit = 11
        lst.Add(a)

        a = New AgeGroup("I", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        a.AgeLimit = 2
        lst.Add(a)

        Return lst
    End Function

End Class
End Namespace
