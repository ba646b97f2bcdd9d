Namespace Bayan.Entities
Public Class BOVoucherDetail
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property VoucherTypeCode As String
    Public Property RecordNumber As Integer
    Public Property EmployeeNumber As String
    Public Property AccountNumber As String
    Public Property TValues As String
    Public Property VacationTypeCode As String
    Public Property AllowanceCode As String
    Public Property DeductionCode As String
    ''' <summary>
    ''' Both amounts start at zero, so a line that sets only one side adds nothing to the other
    ''' side's total.
    ''' </summary>
    Public Property DBAmount As Decimal = 0
    Public Property CRAmount As Decimal = 0
    ''' <summary>
    ''' Nullable: null means no hours were given, which is not the same as zero hours.
    ''' </summary>
    Public Property WorkingHours As Nullable(Of Decimal)
    Public Property RecordDescription As String
    Public Property CurrencyCode As String

    ''' <summary>
    ''' Overridable so Entity Framework can supply a proxy that loads these related records on first
    ''' access.
    ''' </summary>
    Public Overridable Property Allowance As Allowance
    Public Overridable Property BOAccount As BOAccount
    Public Overridable Property BOVoucher As BOVoucher
    Public Overridable Property Deduction As Deduction
    Public Overridable Property MonthlyPayroll As MonthlyPayroll
    Public Overridable Property VacationType As VacationType
    Public Overridable Property Currency As Currency
    ''' <summary>
    ''' The employee number under the name payroll code reads.
    ''' </summary>
    Public ReadOnly Property EmployeeCode As String
        Get
            Return EmployeeNumber
        End Get
    End Property
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.AccrualVoucherViews.vb.
    Public Property OBJECTID As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.AccrualVoucherViews.vb.
    Public Property COSTCENTER1 As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.AccrualVoucherViews.vb.
    Public Property COSTCENTER2 As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.AccrualVoucherViews.vb.
    Public Property COSTCENTER3 As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.AccrualVoucherViews.vb.
    Public Property COSTCENTER4 As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.AccrualVoucherViews.vb.
    Public Property COSTCENTER5 As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property GrandSalary As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property Housing As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property Transportation As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property Food As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property Commission As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property GrandApparentTotal As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property VacationOpening As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property VacationDue As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property VacationTaken As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property VacationAverage As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property ASLVacationSalary As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property ASLVacationHousing As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property ASLVacationTransportation As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property ASLVacationOthers As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property ASLTotalVacationWages As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property EndServiceSalary As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property EndServiceHousing As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property EndServiceTransportation As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property EndServiceOthers As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property EndServiceTotalWages As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property GratuitySalary As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property GratuityHousing As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property GratuityTransportation As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property GratuityOthers As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property GratuityTotalWages As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property SeveranceSalary As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property SeveranceHousing As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property SeveranceTransportation As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property SeveranceOthers As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property SeveranceTotalWages As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property SeveranceCurrentTotalWages As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property SeveranceCurrentHousing As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property LeftWorkDays As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property LeftDaysValue As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property CalcWorkDays As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property Phone As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property PayModeActual As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property PayModeVacation As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property HiringDate As Nullable(Of Date)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property TerminationDate As Nullable(Of Date)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property TerminationReason As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property CancelTermination As Nullable(Of Boolean)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property LastPayrollDate As Nullable(Of Date)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollReports.vb.
    Public Property FinancialGroupCode As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollReports.vb.
    Public Property MonthlyPayrollID As String
    ''' <summary>
    ''' The code of the payroll line's admin unit (PR.BOVoucher reads it by this name).
    ''' </summary>
    Public ReadOnly Property AdminUnitCode As String
        Get
            Return If(MonthlyPayroll Is Nothing OrElse MonthlyPayroll.AdminUnit Is Nothing, Nothing, MonthlyPayroll.AdminUnit.UnitCode)
        End Get
    End Property
End Class
End Namespace
