' Defines one numbered rule for dependant tax exemption, matched by dependant relation, dependant
' type, student status, school type, marital state and age. It carries an ExemptionAmount, a
' MaximumExemptionAmount and a MaximumCount, all Nullable, and may point at an Allowance.
Namespace Bayan.Entities
Public Class IncomeTaxFamilyExemption

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property RuleNumber As Integer

    Public Property DependantRelationCode As String

    Public Property DependantTypeCode As String

    ''' <summary>
    ''' IsStudent starts False for a new rule.
    ''' </summary>
    Public Property IsStudent As Boolean = False

    Public Property SchoolTypeCode As String

    ''' <summary>
    ''' MaximumAge here and MinimumAge further down are both Nullable, so a rule can leave either
    ''' end of its age range open; for example, a MaximumAge of 18 with no MinimumAge sets only an
    ''' upper limit.
    ''' </summary>
    Public Property MaximumAge As Nullable(Of Integer)

    Public Property MaximumCount As Nullable(Of Integer)

    Public Property ExemptionAmount As Nullable(Of Decimal)

    Public Property AllowanceCode As String

    Public Property MaximumExemptionAmount As Nullable(Of Decimal)

    Public Property MaritalStateCode As String

    Public Overridable Property Allowance As Allowance

    Public Overridable Property [Property] As [Property]

    Public Overridable Property SchoolType As SchoolType

    Public Overridable Property DependantRelation As DependantRelation

    Public Overridable Property DependantType As DependantType

    Public Overridable Property MaritalState As MaritalState

    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.IncomeTax.vb.
    Public Property MinimumAge As Nullable(Of Integer)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.IncomeTax.vb.
    Public Property DependantAgeBasis As String
End Class
End Namespace
