' Supplies a fixed, localized list of deduction entries keyed by short string codes. It is built
' the same way as the allowance list, but against the DeductionDescription resource type. The
' constructor stores the key and uses it directly as the resource key for a default-culture and an
' alternate-culture lookup. GetAll builds six entries in alphabetical key order.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.SystemViews
    Public Class SignificantDeduction
        Public Property DeductionKey As String
        Public Property DeductionDescription As String
        Public Property DeductionDescriptionAlternate As String

        Public Sub New(DeductionKey As String, _
                        DefaultLanguageCultureCode As String, _
                        AlternateLanguageCultureCode As String)


            ' Because lookups are scoped by this resource type, the key "BSD" here is read
            ' separately from the allowance entry with the same key.
            Dim resType As Bayan.Resources.ResourceType = Bayan.Resources.ResourceType.DeductionDescription

            Me.DeductionKey = DeductionKey
            Me.DeductionDescription = _
                    Bayan.Resources.ResourceManager.GetResourceValue(resType, _
                             DeductionKey, _
                             DefaultLanguageCultureCode)
            Me.DeductionDescriptionAlternate = _
                Bayan.Resources.ResourceManager.GetResourceValue(resType, _
                         DeductionKey, _
                         AlternateLanguageCultureCode)
        End Sub

        ''' <summary>
        ''' Returns a new list on each call, so callers may add or remove items without affecting
        ''' later results.
        ''' </summary>
        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of SignificantDeduction)
            Dim lst As New List(Of SignificantDeduction)

            Dim item As New SignificantDeduction("ADV", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantDeduction("BSD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantDeduction("CLD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantDeduction("MDI", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantDeduction("SSD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            item = New SignificantDeduction("TAX", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(item)

            Return lst
        End Function
    End Class
End Namespace
