' Builds a fixed, localized list of service-years types, each holding its numeric ID and its name
' in a default and an alternate culture. The constructor turns the ID into a resource key and
' reads both names through Bayan.Resources.ResourceManager. GetAll builds IDs 1 to 3 in order.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.SystemViews
    Public Class ServiceYearsType
        Public Property ClusterCode As String
        Public Property ServiceYearsTypeID As Integer
        Public Property ServiceYearsTypeName As String
        Public Property ServiceYearsTypeNameAlternate As String

        ''' <summary>
        ''' Leaves every property at its default: Nothing for the strings and 0 for the ID.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ServiceYearsTypeID As Integer, _
                       DefaultLanguageCultureCode As String, _
                       AlternateLanguageCultureCode As String)

            Dim resType As Bayan.Resources.ResourceType = Bayan.Resources.ResourceType.ServiceYearsTypeName

            Me.ServiceYearsTypeID = ServiceYearsTypeID
            ' The key is "I" plus the ID padded to at least two digits, so ID 3 gives "I03" while
            ' ID 12 stays "I12".
            Me.ServiceYearsTypeName = _
                    Bayan.Resources.ResourceManager.GetResourceValue(resType, _
                            "I" + ServiceYearsTypeID.ToString().PadLeft(2, "0"), _
                             DefaultLanguageCultureCode)
            ' Uses the same key as the default name, so the two names differ only by the culture
            ' passed.
            Me.ServiceYearsTypeNameAlternate = _
                Bayan.Resources.ResourceManager.GetResourceValue(resType, _
                        "I" + ServiceYearsTypeID.ToString().PadLeft(2, "0"), _
                        AlternateLanguageCultureCode)
        End Sub

        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of ServiceYearsType)
            Dim lst As New List(Of ServiceYearsType)

            Dim item As New ServiceYearsType(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New ServiceYearsType(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New ServiceYearsType(3, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            Return lst
        End Function


    End Class

End Namespace
