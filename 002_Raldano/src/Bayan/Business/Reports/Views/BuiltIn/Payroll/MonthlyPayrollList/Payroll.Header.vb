Namespace Bayan.Business.Reports.Views.BuiltIn.Payroll.MonthlyPayrollList

    ''' <summary>
    ''' The header fields of a payroll list line (cluster, property, unit, address, currency, date parts
    ''' and print switches) that the year-to-date list groups its lines by.
    ''' </summary>
    Partial Public Class Payroll
        ''' <summary>
        ''' Each field ending in Ar pairs with the field of the same stem, and nothing here checks
        ''' that both are filled.
        ''' </summary>
        Public Property ADUnitName As String
        Public Property ADUnitNameAr As String
        Public Property AddressAr As String
        Public Property AddressEn As String
        ''' <summary>
        ''' ArabicYear is separate text from Year, and neither is derived from the other.
        ''' </summary>
        Public Property ArabicYear As String
        Public Property ClusterName As String
        Public Property ClusterNameAr As String
        Public Property CurrencyAr As String
        Public Property CurrencyEn As String
        ''' <summary>
        ''' Day, Month and Year are strings, so sorting orders them by characters: "10" sorts before
        ''' "9".
        ''' </summary>
        Public Property Day As String
        Public Property EmployeeCode As String
        Public Property FlexBuildingNumber As String
        Public Property FlexDistrictName As String
        Public Property FlexNationalAddress As String
        Public Property FlexPostalCode As String
        Public Property FlexShortAddress As String
        Public Property FlexStreet As String
        Public Property IsFlexAddremployee As Boolean
        Public Property Month As String
        Public Property Name As String
        ''' <summary>
        ''' NumberOfDecimals reads 0 when unset, and no range is checked, so a negative value is
        ''' accepted.
        ''' </summary>
        Public Property NumberOfDecimals As Integer
        Public Property PositionCode As String
        Public Property PositionLocation As String
        Public Property PropertyName As String
        Public Property PropertyNameAr As String
        Public Property Region As String
        Public Property RegionAr As String
        ''' <summary>
        ''' These switches read as False when left unset.
        ''' </summary>
        Public Property ShowCashAllowance As Boolean
        Public Property ShowNetSalary As Boolean
        Public Property ShowZeroAllowance As Boolean
        Public Property Year As String
        ''' <summary>
        ''' YearlyCurrentDate is text, so no date parsing or checking happens here.
        ''' </summary>
        Public Property YearlyCurrentDate As String
        Public Property TrackingTrace As String
        ''' <summary>
        ''' An unset salary reads 0, the same as a real zero.
        ''' </summary>
        Public Property EmployeeSalaryFromDedTable As Decimal
    End Class

End Namespace
