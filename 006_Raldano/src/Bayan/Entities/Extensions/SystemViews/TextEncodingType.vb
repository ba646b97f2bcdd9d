' Builds a list of four text encoding types with IDs 1 to 4, each named in a single culture from
' resources. GetAll applies one culture code to all four.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.SystemViews
    Public Class TextEncodingType
        Public Property ClusterCode As String
        Public Property EncodingTypeID As Integer
        Public Property EncodingTypeName As String

        ''' <summary>
        ''' Leaves the ID at 0 and both the name and ClusterCode at Nothing.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(EncodingTypeID As Integer, _
                       DefaultLanguageCultureCode As String)

            Dim resType As Bayan.Resources.ResourceType = Bayan.Resources.ResourceType.TextEncodingTypeName

            Me.EncodingTypeID = EncodingTypeID
            ' For ID 4 the key becomes "I04". This is the same padded scheme the service-years and
            ' collection types use, but under the TextEncodingTypeName resource type.
            Me.EncodingTypeName = _
                    Bayan.Resources.ResourceManager.GetResourceValue(resType, _
                            "I" + EncodingTypeID.ToString().PadLeft(2, "0"), _
                             DefaultLanguageCultureCode)
        End Sub

        Public Shared Function GetAll(DefaultLanguageCultureCode As String) As List(Of TextEncodingType)
            Dim lst As New List(Of TextEncodingType)

            Dim item As New TextEncodingType(1, DefaultLanguageCultureCode)
            lst.Add(item)

            item = New TextEncodingType(2, DefaultLanguageCultureCode)
            lst.Add(item)

            item = New TextEncodingType(3, DefaultLanguageCultureCode)
            lst.Add(item)

            item = New TextEncodingType(4, DefaultLanguageCultureCode)
            lst.Add(item)

            Return lst
        End Function


    End Class

End Namespace
