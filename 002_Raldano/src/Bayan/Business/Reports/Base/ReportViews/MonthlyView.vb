' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/MonthlyView.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.TR
Imports System.Data.SqlClient
Namespace Bayan.Business.Reports.ReportViews


#Region "Monthly Report Views"

    ''' <summary>
    ''' An overtime row for one pay month, adding the OT type code and the Paid and Accrued flags to
    ''' whatever OvertimeView carries.
    ''' </summary>
    Public Class EmployeeOvertimeView
        Inherits OvertimeView
        Public Property PayMonth As String
        Public Property OTTypeCode As String
        Public Property Paid As Boolean
        Public Property Accrued As Boolean
    End Class

    Partial Public Class MonthlyPayRollVacationView
        Inherits EmployeeBaseView
        ''' <summary>
        ''' A vacation balance row per employee, pay month and vacation type. It derives from
        ''' EmployeeBaseView, so it carries only the cluster, property and employee number keys,
        ''' with no name, unit or salary fields.
        ''' </summary>
        Public Property PayMonth As String
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String
        Public Property OpenBalance As Decimal
        Public Property CloseBalance As Decimal
        Public Property Added As Decimal
        Public Property Taken As Decimal
    End Class

    ''' <summary>
    ''' A change-exception row for a pay month. Each tracked item (basic salary, bank branch, bank,
    ''' account number and address) is stored as a Previous and New pair, and Type is a free string
    ''' label for the row.
    ''' </summary>
    Public Class MonthlyExceptionView
        Inherits EmployeeView
        Public Property CurrencyName As String
        Public Property CurrencyFormat As String
        Public Property PreviousBasicSalary As Decimal
        Public Property NewBasicSalary As Decimal
        Public Property PreviousBankBranchCode As String
        Public Property NewBankBranchCode As String
        Public Property PreviousBankBranchName As String
        Public Property NewBankBranchName As String
        Public Property PreviousBankCode As String
        Public Property NewBankCode As String
        Public Property PreviousBankName As String
        Public Property NewBankName As String
        Public Property PreviousBankAccountNumber As String
        Public Property NewBankAccountNumber As String
        Public Property PreviousAddress As String
        Public Property NewAddress As String
        Public Property Type As String
        Public Property Terminated As Boolean
        Public Property Calculated As Boolean
        Public Property PayMonth As String
    End Class

    ''' <summary>
    ''' An attendance summary row per employee and pay month. RecordType is an Integer here, while
    ''' DailySubtractiveHoursView declares RecordType as a string, so the two cannot be compared
    ''' without converting.
    ''' </summary>
    Public Class MonthlyAttendanceSummaryView
        Inherits EmployeeView
        Public Property PayMonth As String
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property RecordType As Integer
        Public Property RecordTypeName As String
        Public Property ColumnTypeCode As String
        Public Property ColumnTypeName As String
        Public Property Amount As Decimal
        Public Property LateArrivalHours As Decimal
        Public Property SkipHours As Decimal
        Public Property EarlyDepartureHours As Decimal
        Public Property LateDepartureHours As Decimal
        Public Property EarlyArrivalHours As Decimal
        Public Property ExtendedHours As Decimal
        Public Property TKHours As Decimal
        Public Property TKDate As Date
    End Class


    ''' <summary>
    ''' A payroll detail row for one allowance. InKind is nullable, so an allowance row can leave it
    ''' unset rather than False.
    ''' </summary>
    Public Class AllowancePayrollReportView
        Inherits PayrollReportView
        Public Property AllowanceCode As String
        Public Property AllowanceName As String
        Public Property InKind As Nullable(Of Boolean)
    End Class

    ''' <summary>
    ''' A payroll row tagged with a group code and name, carrying all PayrollReportView and
    ''' MonthlyPayrollEmployeeView fields.
    ''' </summary>
    Public Class MonthlyPayrollReconciliationView
        Inherits PayrollReportView
        Public Property GroupCode As String
        Public Property GroupName As String

        ''' <summary>
        ''' Returns ObjectClone's Object result as a MonthlyPayrollReconciliationView through VB's
        ''' implicit conversion. MemberwiseClone copies the runtime object, so the copy keeps
        ''' GroupCode and GroupName but is shallow.
        ''' </summary>
        Public Function Clone() As MonthlyPayrollReconciliationView
            Return Me.ObjectClone

        End Function

        ''' <summary>
        ''' A call through ICloneable reaches PayrollReportView.ObjectClone instead. That method
        ''' also runs MemberwiseClone on the runtime object, so either path yields the same shallow
        ''' copy.
        ''' </summary>
        Public Function ObjectClone() As Object
            Return Me.MemberwiseClone
        End Function
    End Class

#End Region


End Namespace
