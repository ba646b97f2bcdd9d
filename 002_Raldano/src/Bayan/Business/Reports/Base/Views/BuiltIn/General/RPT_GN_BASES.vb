' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/General/RPT_GN_BASES.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.General
    ''' <summary>
    ''' Employee name row with short, standard and full forms, each paired with an alternate form.
    ''' It is keyed by cluster, property and employee number.
    ''' </summary>
    Public Class EmployeeBase
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EmployeeShortName As String
        Public Property EmployeeStandardName As String
        Public Property EmployeeFullName As String
        Public Property EmployeeShortNameAlternate As String
        Public Property EmployeeStandardNameAlternate As String
        Public Property EmployeeFullNameAlternate As String
    End Class


    ''' <summary>
    ''' Payroll month row for one cluster and property. It has two separate date pairs,
    ''' FirstDate/LastDate and StartDate/EndDate, so a caller must pick the pair it means.
    ''' </summary>
    Public Class PayrollMonth
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property PayMonth As String
        Public Property FirstDate As DateTime
        Public Property LastDate As DateTime
        Public Property StartDate As DateTime
        Public Property EndDate As DateTime
        ''' <summary>
        ''' The posting, trial and journal fields are nullable except LastJVBy, which is a string.
        ''' Any of them can be empty while the rest of the row is filled.
        ''' </summary>
        Public Property Posted As Boolean
        Public Property PostedOn As Nullable(Of DateTime)
        Public Property PostedBy As Nullable(Of Integer)
        Public Property LastTrialDate As Nullable(Of DateTime)
        Public Property LastTrialBy As Nullable(Of Integer)
        Public Property LastJVDate As Nullable(Of DateTime)
        Public Property LastJVBy As String
        ''' <summary>
        ''' The calendar, vacation and payroll day counts are stored as separate integers. No
        ''' relation between them is enforced here.
        ''' </summary>
        Public Property MonthCalendarDays As Integer
        Public Property MonthVacationDays As Integer
        Public Property MonthPayrollDays As Integer
        Public Property SCAmount As Decimal
        Public Property SCRate As Decimal
        Public Property MonthName As String
    End Class

    ''' <summary>
    ''' Bracketed because Property is a Visual Basic keyword. It holds one property's names, address
    ''' and contact fields, each name and address with an alternate form.
    ''' </summary>
    Public Class [Property]
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property PropertyName As String
        Public Property PropertyNameAlternate As String
        Public Property PropertyAddress As String
        Public Property PropertyAddressAlternate As String
        Public Property PropertyPOBox As String
        Public Property PropertyPhone As String
        Public Property PropertyMobile As String
        ''' <summary>
        ''' The tax and social security fields are plain strings with no format enforced in this
        ''' class.
        ''' </summary>
        Public Property PropertyIncomeTaxNumber As String
        Public Property SocialSecurityPropertyNumber As String
        Public Property SocialSecurityPropertyName As String
    End Class

End Namespace
