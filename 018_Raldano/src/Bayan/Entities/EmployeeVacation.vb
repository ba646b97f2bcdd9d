Namespace Bayan.Entities
Public Class EmployeeVacation
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property VacationTypeCode As String
    Public Property AdjustmentFlag As String
    Public Property StartDate As Date
    ''' <summary>
    ''' Nothing means the leave has no end date recorded, so date arithmetic must handle a missing
    ''' EndDate.
    ''' </summary>
    Public Property EndDate As Nullable(Of Date)
    Public Property VacationDays As Decimal
    Public Property VacationDescription As String
    ''' <summary>
    ''' Flags start False on new instances, so a new record is neither credited nor posted until
    ''' set.
    ''' </summary>
    Public Property Credit As Boolean = False
    Public Property DocumentNumber As String
    Public Property AddedBySystem As Boolean = False
    Public Property AddedByTK As Boolean = False
    Public Property TKPostingID As Nullable(Of Integer)
    Public Property Posted As Boolean = False
    Public Property PayMonth As String
    ''' <summary>
    ''' Nullable ids mean these links are optional; Nothing leaves the related record unset.
    ''' </summary>
    Public Property WFRequestID As Nullable(Of Long)
    Public Property PrepaymentID As Nullable(Of Integer)
    Public Property VacationAmount As Nullable(Of Decimal)
    ' Read or written by 002_Raldano/src/Bayan/Business/Reports/PayslipReport.DataSourcesAndOptions.vb.
    Public Property Status As Byte

    ''' <summary>
    ''' Navigations are Overridable so Entity Framework can lazy-load them through proxies.
    ''' </summary>
    Public Overridable Property Employee As Employee
    Public Overridable Property VacationType As VacationType
    Public Overridable Property WFRequest As WFRequest
    Public Overridable Property PayrollMonth As PayrollMonth
    Public Overridable Property TKPosting As TKPosting
    Public Overridable Property EmployeePrepayment As EmployeePrepayment
    Public Overridable Property VacationAdjustmentFlag As VacationAdjustmentFlag
    ''' <summary>
    ''' The time keeping posting that added this vacation, read from TKPostingID.
    ''' </summary>
    Public ReadOnly Property TimeKeepingPostingID As Nullable(Of Integer)
        Get
            Return TKPostingID
        End Get
    End Property

    ''' <summary>
    ''' Days is VacationDays and MovementDate is StartDate under the names payroll code reads.
    ''' </summary>
    Public ReadOnly Property Days As Decimal
        Get
            Return VacationDays
        End Get
    End Property

    Public ReadOnly Property MovementDate As Date
        Get
            Return StartDate
        End Get
    End Property

    ''' <summary>
    ''' The allowance links of this vacation's type.
    ''' </summary>
    <System.Runtime.Serialization.IgnoreDataMember>
    Public ReadOnly Property AllowanceVacationTypes As ICollection(Of AllowanceVacationType)
        Get
            Return VacationType.AllowanceVacationTypes
        End Get
    End Property
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.OvertimeHelpers.vb.
    Public Property Accrued As Boolean
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.VacationBenefitDays.vb.
    Public Property CreditDays As Nullable(Of Decimal)
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.VacationBenefitDays.vb.
    Public Property AddByReimbursement As Nullable(Of Decimal)
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.VacationDeletion.vb.
    Public Property RefVacationCreditDebit As Nullable(Of Integer)
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.VacationDeletion.vb.
    Public Property EmployeeAbsenceTypeCode As String
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.VacationDeletion.vb.
    Public Property VacationTaken As Nullable(Of Decimal)
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.VacationDeletion.vb.
    Public Property VacationAccrued As Nullable(Of Decimal)
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.VacationDeletion.vb.
    Public Property Remark As String
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.VacationDeletion.vb.
    Public Property UserID As Nullable(Of Integer)
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.VacationDeletion.vb.
    Public Property LastUpdate As Nullable(Of DateTime)
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.VacationDeletion.vb.
    Public Property RecID As Nullable(Of Integer)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.VacationDaysAffectingAllowance.vb.
    Public Property DaysOffCount As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.VacationDaysAffectingAllowance.vb.
    Public Property StartHalfDayOffCount As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.VacationDaysAffectingAllowance.vb.
    Public Property EndHalfDayOffCount As Nullable(Of Decimal)
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.BonusSalaryAllowanceAndVacationDays.vb.
    Public Property ExceedingEntitlementOnly As Boolean
End Class
End Namespace
