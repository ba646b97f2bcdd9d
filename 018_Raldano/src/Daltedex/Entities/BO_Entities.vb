' Holds data-only entity classes for back-office error logging, indemnity account mapping, and
' bonus salary rules and setup, with no methods of their own. Every class carries ClusterCode and
' PropertyCode strings. Most pair scalar code or ID columns with Overridable reference properties
' to related entities such as Employee, Property or BOAccount. Overridable lets a derived type
' replace these references. The classes never set or check them, so keeping codes and references
' consistent is left to the callers.
Namespace Daltedex.Entities


    '---------------------------------
    '  BOErrorLog
    '---------------------------------


    Public Class BOErrorLog

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property PayMonth As String
        Public Property RecordNumber As Int32
        Public Property VouchType As String
        Public Property EmployeeNumber As String
        Public Property ErrorDescription As String
        ''' <summary>
        ''' Starts at 0 rather than Nothing, so a new entry reports a zero amount until a caller
        ''' assigns a value or explicitly clears it to Nothing.
        ''' </summary>
        Public Property ErrorAmount As Nullable(Of Decimal) = 0

        '--- Reference
        Public Overridable Property Employee As Employee
        Public Overridable Property PayrollMonth As PayrollMonth
        Public Overridable Property BOVouchType As BOVouchType
    End Class

    '---------------------------------
    '  BOIndemnityMapping
    '---------------------------------

    Public Class BOIndemnityMapping

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RuleID As Int32
        Public Property RuleNumber As Int32
        ''' <summary>
        ''' From here each criterion (unit, employee type, grade, occupation, employee) has both a
        ''' single code or ID and a nullable collection ID. These match a direct reference and a
        ''' SystemCollection reference below, and nothing here enforces which of the pair is filled.
        ''' </summary>
        Public Property UnitID As Nullable(Of Int32)
        Public Property UnitCollectionID As Nullable(Of Int32)
        Public Property EmployeeTypeCode As String
        Public Property EmployeeTypeCollectionID As Nullable(Of Int32)
        Public Property GradeCode As String
        Public Property GradeCollectionID As Nullable(Of Int32)
        Public Property OccupationCode As String
        Public Property OccupationCollectionID As Nullable(Of Int32)
        Public Property EmployeeNumber As String
        Public Property DBAccountNumber As String
        ''' <summary>
        ''' Debit and credit sides are symmetric: each has an account number string tied to a
        ''' BOAccount reference, plus a separate DBTValues or CRTValues string kept as free text.
        ''' </summary>
        Public Property DBTValues As String
        Public Property CRAccountNumber As String
        Public Property CRTValues As String
        Public Property EmployeeCollectionID As Nullable(Of Int32)

        '--- Reference
        Public Overridable Property AdminUnit As AdminUnit
        Public Overridable Property CRAccount As BOAccount
        Public Overridable Property DBAccount As BOAccount
        Public Overridable Property Employee As Employee
        Public Overridable Property EmployeeType As EmployeeType
        Public Overridable Property Grade As Grade
        Public Overridable Property Occupation As Occupation
        Public Overridable Property [Property] As [Property]

        Public Overridable Property EmployeeTypeCollection As SystemCollection
        Public Overridable Property GradeCollection As SystemCollection
        Public Overridable Property OccupationCollection As SystemCollection
        Public Overridable Property UnitCollection As SystemCollection

        Public Overridable Property EmployeeCollection As SystemCollection

    End Class

    '---------------------------------
    '  BonusSalaryRule
    '---------------------------------
    Public Class BonusSalaryRule

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RuleNumber As Int32
        Public Property BonusMonth As Int32
        ''' <summary>
        ''' Stored as a Double, unlike the Decimal amount used in BOErrorLog.
        ''' </summary>
        Public Property BasicSalaryPercent As Double

        '--- Reference
        Public Overridable Property [Property] As [Property]

    End Class
    '---------------------------------
    '  BonusSalarySetup
    '---------------------------------
    Public Class BonusSalarySetup

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        ''' <summary>
        ''' Both flags start False, so a newly created setup has UseBonuSalary off until set.
        ''' MinimumMonths is nullable, so Nothing means no minimum was given.
        ''' </summary>
        Public Property UseBonuSalary As Boolean = False
        Public Property MinimumMonths As Int32?
        Public Property DeductBonusSalaryIncomeTaxonMonthlyBasis As Boolean = False
        '--- Reference
        Public Overridable Property [Property] As [Property]
        ' Read or written by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/PR/PR.Helpers.vb.
    Public Property ProcessingMonth As String
    ' Read or written by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/PR/PR.Helpers.vb.
    Public Property ExcludeFixedProratedIncomeTaxAllowances As Boolean
End Class
End Namespace
