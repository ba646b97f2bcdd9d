' Holds one employee dependant's personal data and benefit flags, with links to its employee,
' dependant type and school type and collections of documents, ticket entitlements and events; it
' also exposes the dependant type's relation code as a read-only value.
Namespace Daltedex.Entities
Public Class EmployeeDependant

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property DependantNumber As Integer
    Public Property DependantTypeCode As String
    Public Property DependantName As String
    Public Property DependantNameAlternate As String
    ''' <summary>
    ''' As a plain Date this defaults to Date.MinValue when never set, while InformDate and
    ''' MIBenefitDate are nullable and can hold no value.
    ''' </summary>
    Public Property BirthDate As Date
    Public Property BirthPlace As String
    Public Property InformDate As Nullable(Of Date)
    ''' <summary>
    ''' On a new instance every flag from here down to Unemployed starts False, except
    ''' EligibleForIncometaxExemption, which starts True.
    ''' </summary>
    Public Property Student As Boolean = False
    Public Property EligibleForIncometaxExemption As Boolean = True
    Public Property MIBeneficiary As Boolean = False
    Public Property MIBenefitDate As Nullable(Of Date)
    Public Property FullyCoveredByEmployer As Boolean = False
    Public Property FullyCoveredByEmployee As Boolean = False
    Public Property DICover As Boolean = False
    Public Property OICover As Boolean = False
    Public Property MINumber As String
    Public Property Unemployed As Boolean = False
    ''' <summary>
    ''' Nullable, so having no entitlement period stays distinct from zero months.
    ''' </summary>
    Public Property MonthsPerTicketEntitlement As Nullable(Of Integer)


    ''' <summary>
    ''' Starts as an empty string rather than Nothing, unlike the other string properties.
    ''' </summary>
    Public Property NationalNumber As String = ""

    Public Property SchoolTypeCode As String

    Public Overridable Property Employee As Employee

    Public Overridable Property SchoolType As SchoolType

    ''' <summary>
    ''' Collections start as empty HashSets, so a new instance can take items without a Nothing
    ''' check.
    ''' </summary>
    Public Overridable Property EmployeeDependantOfficialDocuments As ICollection(Of EmployeeDependantOfficialDocument) = New HashSet(Of EmployeeDependantOfficialDocument)

    Public Overridable Property EmployeeMovementDependantTicketEntitlements As ICollection(Of EmployeeMovementDependantTicketEntitlement) = New HashSet(Of EmployeeMovementDependantTicketEntitlement)

    Public Overridable Property DependantType As DependantType

    Public Overridable Property Events As ICollection(Of [Event]) = New HashSet(Of [Event])

    ''' <summary>
    ''' The relation of the dependant's type.
    ''' </summary>
    Public ReadOnly Property DependantRelationCode As String
        Get
            ' Throws a NullReferenceException whenever DependantType is Nothing.
            Return DependantType.DependantRelationCode
        End Get
    End Property

    ' Read or written by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/PR/PR.Helpers.vb.
    Public Property UnderCustody As Nullable(Of Boolean)
    ' Read or written by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/PR/PR.Helpers.vb.
    Public Property ChildrenGiven As Nullable(Of Integer)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.IncomeTaxPersonalExemptions.vb; no store table holds it (kept in memory, not mapped).
    Public Property EmployeeDependantSalaryAllowances As ICollection(Of EmployeeDependantSalaryAllowance) = New HashSet(Of EmployeeDependantSalaryAllowance)
End Class
End Namespace
