' Supplies a fixed, localized list of allowance entries keyed by short string codes. The
' constructor stores the key and uses it unchanged as the resource key for two lookups, one per
' culture. GetAll builds eleven entries in alphabetical key order and returns them in that order.
' Nothing is cached, so each call repeats all twenty-two lookups.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.SystemViews
    Public Class SignificantAllowance
        Public Property AllowanceKey As String
        Public Property AllowanceDescription As String
        Public Property AllowanceDescriptionAlternate As String

        ''' <summary>
        ''' There is no parameterless constructor, so every instance needs a key and both culture
        ''' codes.
        ''' </summary>
        Public Sub New(AllowanceKey As String, _
                       DefaultLanguageCultureCode As String, _
                       AlternateLanguageCultureCode As String)


            ' Lookups are scoped by the AllowanceDescription resource type. This keeps these keys
            ' apart from same-named keys under other types, such as "BSD", which
            ' SignificantDeduction also uses.
            Dim resType As Bayan.Resources.ResourceType = Bayan.Resources.ResourceType.AllowanceDescription

            Me.AllowanceKey = AllowanceKey
            Me.AllowanceDescription = _
                    Bayan.Resources.ResourceManager.GetResourceValue(resType, _
                             AllowanceKey, _
                             DefaultLanguageCultureCode)
            Me.AllowanceDescriptionAlternate = _
                Bayan.Resources.ResourceManager.GetResourceValue(resType, _
                         AllowanceKey, _
                         AlternateLanguageCultureCode)
        End Sub

        ''' <summary>
        ''' Both culture codes are passed unchanged to each entry. Adding an allowance means adding
        ''' another construct-and-add pair here with its key, placed where the list order should
        ''' show it.
        ''' </summary>
        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of SignificantAllowance)
            Dim lst As New List(Of SignificantAllowance)

            Dim item As New SignificantAllowance("BON", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantAllowance("BSD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantAllowance("IND", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantAllowance("MEL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantAllowance("OVT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantAllowance("RSS", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantAllowance("RTX", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantAllowance("SCH", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantAllowance("TKT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantAllowance("TOT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantAllowance("TRN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            Return lst
        End Function
    End Class
End Namespace
