' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/NewHire/Employee.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.Reports.Views.Custom.Workflow.NewHire

    ''' <summary>Represents the database view HR.ViewEmployees</summary>
    Public Class Employee
        Inherits Business.Reports.Views.BuiltIn.HR.Employee

#Region "Request Informations"

        ''' <summary>
        ''' These properties are added to the members inherited from BuiltIn.HR.Employee; a property
        ''' declared here with the same name as a base member would shadow it, so check new names
        ''' against the base first.
        ''' </summary>
        Public Property RequestID As Integer
        Public Property Description As String

#End Region

#Region "Personal Details"

        ''' <summary>
        ''' The four name parts and four alternate parts are separate strings, and nothing here
        ''' joins them into a full name.
        ''' </summary>
        Public Property EmployeeName1 As String
        Public Property EmployeeName2 As String
        Public Property EmployeeName3 As String
        Public Property EmployeeName4 As String
        Public Property EmployeeNameAlternate1 As String
        Public Property EmployeeNameAlternate2 As String
        Public Property EmployeeNameAlternate3 As String
        Public Property EmployeeNameAlternate4 As String
        ''' <summary>
        ''' Most codes here come as a Code, Name and NameAlternate triple of strings, and nothing
        ''' keeps the three in agreement; BloodTypeCode and PostalCode have no name properties.
        ''' </summary>
        Public Property GenderCode As String
        Public Property GenderName As String
        Public Property GenderNameAlternate As String
        Public Property ReligionCode As String
        Public Property ReligionName As String
        Public Property ReligionNameAlternate As String
        Public Property BloodTypeCode As String
        ''' <summary>
        ''' SCPoints is a plain Decimal, so zero also stands for an unset value.
        ''' </summary>
        Public Property SCPoints As Decimal

#End Region

#Region "Contact Details"

        Public Property Address As String
        Public Property AddressAlternate As String
        Public Property POBox As String
        Public Property HomePhone As String
        Public Property MobileNumber As String
        Public Property PostalCode As String
        Public Property Email As String

#End Region

#Region "Personal Information"

        Public Property NationalNumber As String
        Public Property SSNumber As String
        ''' <summary>
        ''' SSMember and SSSalary are independent fields, and no rule here makes SSSalary zero when
        ''' SSMember is False.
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

#End Region

#Region "Ticket and Vacation Information"

        Public Property TicketClassCode As String
        Public Property TicketClassName As String
        Public Property TicketClassNameAlternate As String
        ''' <summary>
        ''' Integer month count, zero when not filled.
        ''' </summary>
        Public Property MonthsPerTicketEntitlement As Integer

        Public Property TicketSectorCode As String
        Public Property TicketSectorName As String
        Public Property TicketSectorNameAlternate As String

#End Region

#Region "Contract Information"

        Public Property ContractCode As String
        Public Property ContractName As String
        Public Property ContractNameAlternate As String
        ''' <summary>
        ''' Contract dates are Nullable, so either can be absent, and nothing checks that the end
        ''' date follows the start date.
        ''' </summary>
        Public Property ContractStartDate As Date?
        Public Property ContractEndDate As Date?
        Public Property ContractReference As String
        Public Property ContractComments As String

#End Region

#Region "Insurance"

        Public Property MIClassCode As String
        Public Property MIClassName As String
        Public Property MIClassNameAlternate As String
        ''' <summary>
        ''' Boolean flags default to False, so an unfilled row reads MIMember, DICover and OICover
        ''' as False.
        ''' </summary>
        Public Property MIMember As Boolean
        Public Property MINumber As String
        Public Property CorporateStartDate As Date?
        Public Property IndemnityStartDate As Date?
        Public Property DICover As Boolean
        Public Property OICover As Boolean

#End Region

#Region "Work continuity management"

        ''' <summary>
        ''' Off-day values are Integers with no range check here, so the numbering they follow is
        ''' set by whoever fills the row.
        ''' </summary>
        Public Property OffDay1 As Integer
        Public Property OffDay2 As Integer
        Public Property OffDaysPerMonth As Integer

#End Region

    End Class

End Namespace
