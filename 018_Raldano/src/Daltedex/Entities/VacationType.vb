' Describes a vacation or leave type of one property. It holds names, payroll and deduction links,
' crediting and accrual settings, time-keeping use, and the many sets of rows that refer to it.
' Scalar defaults make a new instance a paid type that is used and shown in the attendance sheet,
' with credit and paid factors of 1. Code, VacationName and Name are read-only pass-throughs of
' VacationTypeCode and VacationTypeName under shorter names. They store nothing of their own.
Imports System
Imports System.Collections.Generic

Namespace Daltedex.Entities
Public Class VacationType
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property VacationTypeNameAlternate As String
    Public Property PaymentAllowanceCode As String
    Public Property VacationSymbol As String
    ''' <summary>
    ''' Paid, UseInAttendanceSheet and Used start True on a new instance. Every other Boolean here
    ''' starts False, AffectedByExceedingEntitlement included.
    ''' </summary>
    Public Property Paid As Boolean = True
    Public Property IsLeave As Boolean = False
    Public Property LeaveName As String
    Public Property LeaveNameAlternate As String
    Public Property DeductFromTKHours As Boolean = False
    ''' <summary>
    ''' Nullable, so Nothing is kept apart from 0. MaximumAccrualYears, MaxMonthlyLeaveHours and
    ''' MaximumOverdraft below likewise start as Nothing.
    ''' </summary>
    Public Property DefaultAnnualDays As Nullable(Of Decimal)
    Public Property AutoCredit As Boolean = False
    Public Property MonthlyAutoCredit As Boolean = False
    Public Property Accrued As Boolean = False
    Public Property MaximumAccrualYears As Nullable(Of Integer)
    Public Property TKFunctionKey As String
    Public Property AffectsDueSalary As Boolean = False
    Public Property PartialCredit As Boolean = False
    Public Property DeductionCode As String
    Public Property MaxMonthlyLeaveHours As Nullable(Of Decimal)
    ''' <summary>
    ''' Starts at 1 yet stays nullable, so readers must still handle Nothing. PaidVacationFactor
    ''' below behaves the same way.
    ''' </summary>
    Public Property CreditFactor As Nullable(Of Decimal) = 1D
    Public Property CheckAgainstVacationBalance As Boolean = False
    Public Property RequiresBOMapping As Boolean = False
    Public Property UseInAttendanceSheet As Boolean = True
    Public Property PaidVacationFactor As Nullable(Of Decimal) = 1D
    Public Property MaximumOverdraft As Nullable(Of Decimal)
    Public Property VacationDaysBasedonWorkingDays As Boolean = False
    Public Property Used As Boolean = True
    Public Property AffectsBenefits As Boolean = False
    Public Property UsedInWFRequests As Boolean = False
    Public Property GenderCode As String
    Public Property CostModeCode As String
    Public Property ScouterLeaveTypeID As Nullable(Of Integer)

    Public Overridable Property Allowance As Allowance
    ''' <summary>
    ''' Every collection starts as an empty HashSet, so items can be added to a new instance without
    ''' a null check. Single navigations start as Nothing.
    ''' </summary>
    Public Overridable Property AllowanceVacationTypes As ICollection(Of AllowanceVacationType) = New HashSet(Of AllowanceVacationType)
    Public Overridable Property Deduction As Deduction
    Public Overridable Property EmployeeVacationBalances As ICollection(Of EmployeeVacationBalance) = New HashSet(Of EmployeeVacationBalance)
    Public Overridable Property EmployeeVacationEntitlements As ICollection(Of EmployeeVacationEntitlement) = New HashSet(Of EmployeeVacationEntitlement)
    Public Overridable Property EmployeeVacations As ICollection(Of EmployeeVacation) = New HashSet(Of EmployeeVacation)
    Public Overridable Property MonthlyLeaves As ICollection(Of MonthlyLeaf) = New HashSet(Of MonthlyLeaf)
    Public Overridable Property MonthlyPayrollAccrualPayments As ICollection(Of MonthlyPayrollAccrualPayment) = New HashSet(Of MonthlyPayrollAccrualPayment)
    Public Overridable Property MonthlyPayrollVacations As ICollection(Of MonthlyPayrollVacation) = New HashSet(Of MonthlyPayrollVacation)
    Public Overridable Property VacationEntitlements As ICollection(Of VacationEntitlement) = New HashSet(Of VacationEntitlement)
    Public Overridable Property VacationRules As ICollection(Of VacationRule) = New HashSet(Of VacationRule)
    Public Overridable Property WFRequestTypeRules As ICollection(Of WFRequestTypeRule) = New HashSet(Of WFRequestTypeRule)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property TKRecords As ICollection(Of TKRecord) = New HashSet(Of TKRecord)
    ''' <summary>
    ''' Two separate TKDailySheet collections, told apart only by their suffixes. Adding a sheet to
    ''' one does not add it to the other.
    ''' </summary>
    Public Overridable Property TKDailySheets_VacationTypeCode As ICollection(Of TKDailySheet) = New HashSet(Of TKDailySheet)
    Public Overridable Property TKDailySheets_ScheduledVacationTypeCode As ICollection(Of TKDailySheet) = New HashSet(Of TKDailySheet)
    Public Overridable Property VacationTypesArrays As ICollection(Of VacationTypesArray) = New HashSet(Of VacationTypesArray)
    Public Overridable Property DiscrepancyRules As ICollection(Of DiscrepancyRule) = New HashSet(Of DiscrepancyRule)
    Public Overridable Property AttendanceSetups As ICollection(Of AttendanceSetup) = New HashSet(Of AttendanceSetup)
    ''' <summary>
    ''' AttendanceSetups1 and MonthlyLeaves1 are further collections of types already listed above,
    ''' held apart from AttendanceSetups and MonthlyLeaves.
    ''' </summary>
    Public Overridable Property AttendanceSetups1 As ICollection(Of AttendanceSetup) = New HashSet(Of AttendanceSetup)
    Public Overridable Property MonthlyLeaves1 As ICollection(Of MonthlyLeaf) = New HashSet(Of MonthlyLeaf)
    Public Overridable Property BOVacationTypeMappings As ICollection(Of BOVacationTypeMapping) = New HashSet(Of BOVacationTypeMapping)
    Public Overridable Property SystemCollectionVacationTypes As ICollection(Of SystemCollectionVacationType) = New HashSet(Of SystemCollectionVacationType)
    Public Overridable Property VacationCostMode As VacationCostMode
    Public Overridable Property Gender As Gender
    Public Overridable Property VacationEntitlementsExtras As ICollection(Of VacationEntitlementsExtra) = New HashSet(Of VacationEntitlementsExtra)
    Public Overridable Property EventRules As ICollection(Of EventRule) = New HashSet(Of EventRule)
    Public Overridable Property EventTypes As ICollection(Of EventType) = New HashSet(Of EventType)
    Public Overridable Property ScouterLeaveType As ScouterLeaveType
    Public Overridable Property BOVoucherDetails As ICollection(Of BOVoucherDetail) = New HashSet(Of BOVoucherDetail)
    Public Overridable Property TKInterfaceLeaves As ICollection(Of TKInterfaceLeaf) = New HashSet(Of TKInterfaceLeaf)

    ''' <summary>
    ''' Short names for the type's code and name columns.
    ''' </summary>
    Public ReadOnly Property Code As String
        Get
            ' Passes the stored code through unchanged. With no setter, writes must go to
            ' VacationTypeCode.
            Return VacationTypeCode
        End Get
    End Property

    Public ReadOnly Property VacationName As String
        Get
            ' Reads the same property as Name below, so the two always return the same value.
            Return VacationTypeName
        End Get
    End Property

    ' Read or written by 026_RaldanoDaltedexBusiness/src/Daltedex/Business/PR/PR.Helpers.vb.
    Public Property AffectedByExceedingEntitlement As Boolean
    ''' <summary>
    ''' The vacation type's name under the name PR.MonthlyAccrualPayments reads, from VacationTypeName.
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            ' Never falls back to the alternate or leave names, so a Nothing VacationTypeName
            ' comes back as Nothing.
            Return VacationTypeName
        End Get
    End Property
End Class
End Namespace
