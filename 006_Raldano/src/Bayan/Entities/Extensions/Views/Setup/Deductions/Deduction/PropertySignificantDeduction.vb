Imports Raldano.Bayan.Domains
Imports Raldano.Static.Entities
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.Views.Setup.Deductions.Deduction
''' <summary>
''' Holds one deduction as it applies to a cluster and property. The key, codes, descriptions and
''' names are plain strings with no checks, so any of them may be Nothing when the source leaves it
''' unset.
''' </summary>
Public Class PropertySignificantDeduction

    ''' <summary>
    ''' Gets or Sets the cluster code
    ''' </summary>
    Public Property ClusterCode As String

    ''' <summary>
    ''' Gets or Sets the property code
    ''' </summary>
    Public Property PropertyCode As String

    ''' <summary>
    ''' Gets or Sets the Deduction Key for the given cluster and property
    ''' </summary>
    Public Property DeductionKey As String

    ''' <summary>
    ''' Gets or Sets the Deduction description in english
    ''' </summary>
    Public Property DeductionDescription As String

    ''' <summary>
    ''' Gets or Sets the deduction Description in arabic
    ''' </summary>
    Public Property DeductionDescriptionAlternate As String

    ''' <summary>
    ''' Gets or Sets the Deduction Code
    ''' </summary>
    Public Property DeductionCode As String

    ''' <summary>
    ''' Gets or Sets the deduction name
    ''' </summary>
    Public Property DeductionName As String

    ''' <summary>
    ''' Gets or Sets the deduction name in alternate
    ''' </summary>
    Public Property DeductionNameAlternate As String

End Class
End Namespace
