' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/EmployeeProfileView.vb (the sibling line's report view), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews

''' <summary>
''' Profile row extending EmployeeView with name parts, resolved lookup names, contact details,
''' currency formatting and a photo. Both free selection views inherit it.
''' </summary>
Public Class EmployeeProfileView
    Inherits EmployeeView

#Region "Properties"

    ''' <summary>
    ''' The four name parts are kept separately, and no full name is built in this class.
    ''' </summary>
    Public Property EmployeeName1 As String

    Public Property EmployeeName2 As String

    Public Property EmployeeName3 As String

    Public Property EmployeeName4 As String

    Public Property Voluntary As Boolean

    Public Property TerminationReasonName As String

    Public Property EmployeeStateName As String

    Public Property EmployeeTypeName As String

    Public Property GenderName As String

    Public Property MaritalStatusName As String

    Public Property NationalityName As String

    Public Property ReligionName As String

    Public Property GradeName As String

    Public Property MIClassName As String

    Public Property BankName As String

    Public Property BankBranchName As String

    Public Property BloodTypeCode As String

    ''' <summary>
    ''' Nullable amounts tell "no value" (Nothing) apart from 0, which the non-nullable Decimal
    ''' fields in derived views cannot do.
    ''' </summary>
    Public Property SCPoints As Decimal?

    ''' <summary>
    ''' BirthDate is a plain Date, so a missing birth date shows as the default Date value.
    ''' CorporateStartDate and IndemnityStartDate are Date? and can be Nothing.
    ''' </summary>
    Public Property BirthDate As Date

    Public Property CorporateStartDate As Date?

    Public Property IndemnityStartDate As Date?

    Public Property BirthPlace As String

    Public Property City As String

    Public Property Address As String

    Public Property AddressAlternate As String

    Public Property POBox As String

    Public Property PostalCode As String

    Public Property HomePhone As String

    Public Property MobileNumber As String

    Public Property Email As String

    Public Property NationalNumber As String

    Public Property RoomNumber As String

    Public Property MotherName As String

    Public Property CurrencyName As String

    ''' <summary>
    ''' The format string and the decimal count are set independently, and the class does not keep
    ''' them consistent.
    ''' </summary>
    Public Property CurrencyDecimalFormat As String

    Public Property CurrencyDecimal As Integer

    Public Property IncomeTaxNumber As String

    Public Property SSNumber As String

    Public Property SSSalary As Decimal?

    Public Property HouseRent As Decimal?

    Public Property HouseLoanInterest As Decimal?

    ''' <summary>
    ''' Raw image bytes, which are Nothing when no photo is assigned.
    ''' </summary>
    Public Property EmployeePhoto As Byte()

    ''' <summary>
    ''' A plain flag carried for the report. This class hides no salary field itself.
    ''' </summary>
    Public Property CanViewSalary As Boolean

#End Region

End Class


End Namespace
