' Builds the interface line types offered as choices, each holding its code and its names looked
' up in the InterfaceLineType resource set for a default and an alternate culture.
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Entities.Extensions.SystemViews
    Public Class InterfaceLineType
        Public Property LineTypeCode As String
        Public Property LineTypeName As String
        Public Property LineTypeNameAlternate As String


        ''' <summary>
        ''' Both names come from ResourceManager.GetResourceValue with the line type code as the
        ''' key, once per culture code.
        ''' </summary>
        Public Sub New(LineTypeCode As String, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
            Dim res As ResourceType

            res = ResourceType.InterfaceLineType

            Me.LineTypeCode = LineTypeCode
            Me.LineTypeName = ResourceManager.GetResourceValue(res, LineTypeCode, DefaultLanguageCultureCode)
            Me.LineTypeNameAlternate = ResourceManager.GetResourceValue(res, LineTypeCode, AlternateLanguageCultureCode)
        End Sub

        ''' <summary>
        ''' Returns exactly three entries in a fixed order, H then D then F; a code added here is
        ''' looked up under the same key in both cultures.
        ''' </summary>
        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of InterfaceLineType)
            Dim result As List(Of InterfaceLineType)
            Dim lineType As InterfaceLineType
            result = New List(Of InterfaceLineType)

            lineType = New InterfaceLineType("H", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            result.Add(lineType)

            lineType = New InterfaceLineType("D", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            result.Add(lineType)

            lineType = New InterfaceLineType("F", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            result.Add(lineType)

            Return result
        End Function
    End Class
End Namespace
