Imports Raldano.Bayan.Domains
Imports Raldano.Static.Entities
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.Views.Setup.Deductions.IncomeTax
''' <summary>
''' Links one exemption type to one employee type for a cluster and property. A new instance starts
''' with ExemptionTypeID at 0 and Selected at False, so it reads as unselected with no exemption
''' type.
''' </summary>
Public Class IncomeTaxExemptionEmployeeType

    ''' <summary>
    ''' Gets or Sets the cluster code
    ''' </summary>
    Public Property ClusterCode As String

    ''' <summary>
    ''' Gets or Sets the property code
    ''' </summary>
    Public Property PropertyCode As String

    ''' <summary>
    ''' Gets or Sets the Exemption TypeID
    ''' </summary>
    Public Property ExemptionTypeID As Integer

    ''' <summary>
    ''' Gets or Sets the Employee Type Code
    ''' </summary>
    ''' <returns>Gets or Sets the Employee Type Code</returns>
    Public Property EmployeeTypeCode As String

    ''' <summary>
    ''' Gets or Sets the Employee Type Name
    ''' </summary>
    Public Property EmployeeTypeName As String

    ''' <summary>
    ''' Gets or Sets the Employee Type Name in Alternate
    ''' </summary>
    Public Property EmployeeTypeNameAlternate As String


    ''' <summary>
    ''' Gets or Sets the Selection status
    ''' </summary>
    Public Property Selected As Boolean

End Class
End Namespace
