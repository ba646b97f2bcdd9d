' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/NewHire/Employee.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow.NewHire

    ''' <summary>
    ''' New-hire request row that inherits HR.Employee, so it already has the unit, grade,
    ''' occupation, currency, state and salary columns, and adds the request id and description,
    ''' personal, contact, social security, ticket, contract and medical insurance details, plus
    ''' off-day settings.
    ''' </summary>
    Public Class Employee
        Inherits HR.Employee

        Public Property RequestID As Integer
        Public Property Description As String

        ''' <summary>
        ''' These name properties have no access modifier; in a Visual Basic class a Property
        ''' without one is Public, so they are exposed like the rest.
        ''' </summary>
        Property EmployeeName1 As String
        Property EmployeeName2 As String
        Property EmployeeName3 As String
        Property EmployeeName4 As String

        Property EmployeeNameAlternate1 As String
        Property EmployeeNameAlternate2 As String
        Property EmployeeNameAlternate3 As String
        Property EmployeeNameAlternate4 As String

        Public Property GenderCode As String
        Public Property GenderName As String
        Public Property GenderNameAlternate As String

        Public Property ReligionCode As String
        Public Property ReligionName As String
        Public Property ReligionNameAlternate As String

        Public Property BloodTypeCode As String

        ''' <summary>
        ''' SCPoints is a non-nullable Decimal and reads 0 when unset.
        ''' </summary>
        Public Property SCPoints As Decimal

        Public Property Address As String
        Public Property AddressAlternate As String
        Public Property POBox As String
        Public Property HomePhone As String
        Public Property MobileNumber As String
        Public Property PostalCode As String
        Public Property Email As String

        Public Property NationalNumber As String

        Public Property SSNumber As String
        ''' <summary>
        ''' SSMember and MIMember are plain Booleans that read False when unset; the related number,
        ''' salary and class properties are separate and are not cleared by them.
        ''' </summary>
        Public Property SSMember As Boolean
        Public Property MaritalStateCode As String
        Public Property MaritalStateName As String
        Public Property MaritalStateNameAlternate As String
        Public Property SSSalary As Decimal

        Public Property SalutationCode As String
        Public Property SalutationName As String
        Public Property SalutationNameAlternate As String
        Public Property MontherName As String
        Public Property OriginTown As String

        Public Property TicketClassCode As String
        Public Property TicketClassName As String
        Public Property TicketClassNameAlternate As String
        Public Property MonthsPerTicketEntitlement As Integer
        Public Property TicketSectorCode As String
        Public Property TicketSectorName As String
        Public Property TicketSectorNameAlternate As String

        Public Property ContractCode As String
        Public Property ContractName As String
        Public Property ContractNameAlternate As String
        ''' <summary>
        ''' Contract, corporate and indemnity dates are each nullable, so any of them can be Nothing
        ''' independently of the others and of the inherited non-nullable StartDate.
        ''' </summary>
        Public Property ContractStartDate As Date?
        Public Property ContractEndDate As Date?
        Public Property ContractReference As String
        Public Property ContractComments As String

        Public Property MIClassCode As String
        Public Property MIClassName As String
        Public Property MIClassNameAlternate As String
        Public Property MIMember As Boolean
        Public Property MINumber As String

        Public Property CorporateStartDate As Date?

        Public Property IndemnityStartDate As Date?

        Public Property DICover As Boolean
        Public Property OICover As Boolean
        ''' <summary>
        ''' OffDay1, OffDay2 and OffDaysPerMonth are plain Integers with no range enforced here,
        ''' each reading 0 when unset.
        ''' </summary>
        Public Property OffDay1 As Integer
        Public Property OffDay2 As Integer
        Public Property OffDaysPerMonth As Integer
    End Class

    ''' <summary>
    ''' Bank row in the same namespace that names the employee by its own ClusterCode, PropertyCode
    ''' and EmployeeNumber rather than by inheritance; it holds the branch but no separate bank
    ''' code, plus account number, IBAN and TransferAmount.
    ''' </summary>
    Public Class EmployeeBank

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property BankBranchCode As String
        Public Property BankBranchName As String
        Public Property BankBranchNameAlternate As String

        Public Property BankAccountNumber As String
        Public Property IBAN As String
        Public Property TransferAmount As Decimal

    End Class

End Namespace
