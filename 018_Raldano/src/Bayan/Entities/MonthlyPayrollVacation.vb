Namespace Bayan.Entities
Public Class MonthlyPayrollVacation

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    ''' <summary>
    ''' PayMonth is held as a string; this class does not check its format.
    ''' </summary>
    Public Property PayMonth As String
    Public Property EmployeeNumber As String
    Public Property VacationTypeCode As String
    Public Property OpenBalance As Decimal? = 0
    Public Property Added As Decimal? = 0
    Public Property Taken As Decimal? = 0
    Public Property Paid As Decimal? = 0
    Public Property Adjustment As Decimal? = 0
    ''' <summary>
    ''' Unlike the other amounts, CloseBalance has no initializer, so it stays Nothing until
    ''' assigned.
    ''' </summary>
    Public Property CloseBalance As Decimal?

    Public Overridable Property MonthlyPayroll As MonthlyPayroll

    Public Overridable Property VacationType As VacationType
    ''' <summary>
    ''' The employee number under the name payroll code reads.
    ''' </summary>
    Public ReadOnly Property EmployeeCode As String
        Get
            Return EmployeeNumber
        End Get
    End Property
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.AccrualVacationVoucherHelpers.vb.
    Public Property MonthlyPayrollVacationAdvanceHeaderDifference As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.AccrualVacationVoucherHelpers.vb.
    Public Property MonthlyPayrollVacationAdvanceDetailDifference As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.AccrualVacationVoucherHelpers.vb.
    Public Property TotalAddedAmount As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.AccrualVacationVoucherHelpers.vb.
    Public Property TotalAdjustmentAmount As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.AccrualVacationVoucherHelpers.vb.
    Public Property MonthlyPayrollVacationCodes As String
    ''' <summary>
    ''' Added and adjusted days of the month under the names the vacation cost reads them by.
    ''' </summary>
    Public ReadOnly Property AddedDays As Nullable(Of Decimal)
        Get
            Return Added
        End Get
    End Property
    Public ReadOnly Property AdjustmentDays As Nullable(Of Decimal)
        Get
            Return Adjustment
        End Get
    End Property
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property Amount As Nullable(Of Decimal)
    ' Read or written by no Bayan file (the Daltedex line's 003_Raldano/src/Daltedex/Business/PR/PR.VacationReconciliationCosts.vb reads its own member of this name).
    Public Property MonthlyPayrollVacationID As Nullable(Of Integer)
    ' Read or written by no Bayan file (the Daltedex line's 003_Raldano/src/Daltedex/Business/PR/PR.VacationReconciliationCosts.vb reads its own member of this name).
    Public Property PayrollStartDate As Nullable(Of Date)
    ' Read or written by no Bayan file (the Daltedex line's 003_Raldano/src/Daltedex/Business/PR/PR.VacationReconciliationCosts.vb reads its own member of this name).
    Public Property PayrollEndDate As Nullable(Of Date)
    ' Read or written by no Bayan file (the Daltedex line's 003_Raldano/src/Daltedex/Business/PR/PR.VacationReconciliationCosts.vb reads its own member of this name).
    Public Property TakenMonthlyPayrollVacationCost As Nullable(Of Decimal)
End Class
End Namespace
