Imports System.Data.Metadata.Edm
Imports Raldano.Bayan.Entities
Partial Public Class BayanEntities
    Inherits System.Data.Entity.DbContext


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Schedule Overtime
    ''' </summary>
    ''' <remarks>
    ''' Table: Overtimes
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property Overtimes() As Data.Entity.DbSet(Of Overtime)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' set employee SS share for a given month.
    ''' </summary>
    ''' <remarks>
    ''' Table: MonthlyPayrollSSShareDetails
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property MonthlyPayrollSSShareDetails() As Data.Entity.DbSet(Of MonthlyPayrollSSShareDetail)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Public Holidays
    ''' </summary>
    ''' <remarks>
    ''' Table: PublicHolidays
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property PublicHolidays() As Data.Entity.DbSet(Of PublicHoliday)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' SocialSecuritySetups
    ''' </summary>
    ''' <remarks>
    ''' Table: SocialSecuritySetups
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property SocialSecuritySetups() As Data.Entity.DbSet(Of SocialSecuritySetup)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' SSShareRules
    ''' </summary>
    ''' <remarks>
    ''' Table: SSShareRules
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property SSShareRules() As Data.Entity.DbSet(Of SSShareRule)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' SocialSecurityShareType
    ''' </summary>
    ''' <remarks>
    ''' Table: SSShareTypes
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property SSShareTypes() As Data.Entity.DbSet(Of SSShareType)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' WFRequestCategories table.
    ''' </summary>
    ''' <remarks>
    ''' Table: WFRequestCategories.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property WFRequestCategories() As Data.Entity.DbSet(Of WFRequestCategory)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' TK Records Buffer
    ''' </summary>
    ''' <remarks>
    ''' Table: TKRecordsBuffer
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property TKRecordsBuffers() As Data.Entity.DbSet(Of TKRecordsBuffer)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' WFEmailTemplateRules
    ''' </summary>
    ''' <remarks>
    ''' Table: WFEmailTemplateRules
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property WFEmailTemplateRules() As Data.Entity.DbSet(Of WFEmailTemplateRule)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' WFEmailTemplates
    ''' </summary>
    ''' <remarks>
    ''' Table: WFEmailTemplates
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property WFEmailTemplates() As Data.Entity.DbSet(Of WFEmailTemplate)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Vacation Entitlements Extras
    ''' </summary>
    ''' <remarks>
    ''' Table: VacationEntitlementsExtras
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property VacationEntitlementsExtras() As Data.Entity.DbSet(Of VacationEntitlementsExtra)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Employee Passwords
    ''' </summary>
    ''' <remarks>
    ''' Table: EmployeePasswords
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property EmployeePasswords() As Data.Entity.DbSet(Of EmployeePassword)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Employee properties
    ''' </summary>
    ''' <remarks>
    ''' Table: EmployeeProperties
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property EmployeeProperties() As Data.Entity.DbSet(Of EmployeeProperty)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Employee system setting values
    ''' </summary>
    ''' <remarks>
    ''' Table: EmployeeSystemSettings
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property EmployeeSystemSettings() As Data.Entity.DbSet(Of EmployeeSystemSetting)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' EventCategories
    ''' </summary>
    ''' <remarks>
    ''' Table: EventCategories
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property EventCategories() As Data.Entity.DbSet(Of EventCategory)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' EventNotifications
    ''' </summary>
    ''' <remarks>
    ''' Table: EventNotifications
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property EventRuleNotifications() As Data.Entity.DbSet(Of EventRuleNotification)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' EventRules
    ''' </summary>
    ''' <remarks>
    ''' Table: EventRules
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property EventRules() As Data.Entity.DbSet(Of EventRule)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Events
    ''' </summary>
    ''' <remarks>
    ''' Table: Events
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property Events() As Data.Entity.DbSet(Of [Event])

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Event Types
    ''' </summary>
    ''' <remarks>
    ''' Table: EventTypes
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property EventTypes() As Data.Entity.DbSet(Of EventType)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Payroll Log Properties.
    ''' </summary>
    ''' <remarks>
    ''' Table: PayrollLogs
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property PayrollLogs() As Data.Entity.DbSet(Of PayrollLog)

    ''' <summary>
    ''' Payroll Log Employees.
    ''' </summary>
    Public Property PayrollLogEmployees() As Data.Entity.DbSet(Of PayrollLogEmployee)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Payroll Log Messages
    ''' </summary>
    ''' <remarks>
    ''' Table: PayrollLogMessages
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property PayrollLogMessages() As Data.Entity.DbSet(Of PayrollLogMessage)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Payroll Log State
    ''' </summary>
    ''' <remarks>
    ''' Table: PayrollLogStates
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property PayrollLogStates() As Data.Entity.DbSet(Of PayrollLogState)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets or sets the TK Error Logs.
    ''' </summary>
    ''' <remarks>
    ''' Table: TKErrorLogs
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property TKErrorLogs() As Data.Entity.DbSet(Of TKErrorLog)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' TK Error Logs Buffer
    ''' </summary>
    ''' <remarks>
    ''' Table: TKErrorLogsBuffer
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property TKErrorLogBuffers() As Data.Entity.DbSet(Of TKErrorLogBuffer)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Monthly Payroll Bank Transfers
    ''' </summary>
    ''' <remarks>
    ''' Table: PayrollBankTransfers
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property MonthlyPayrollBankTransfers() As Data.Entity.DbSet(Of MonthlyPayrollBankTransfer)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Employee Admin Unit
    ''' </summary>
    ''' <remarks>
    ''' Table: EmployeeAdminUnits.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property EmployeeAdminUnits() As Data.Entity.DbSet(Of EmployeeAdminUnit)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Employee Employee Type.
    ''' </summary>
    ''' <remarks>
    ''' Table: EmployeeEmployeeTypes.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property EmployeeEmployeeTypes() As Data.Entity.DbSet(Of EmployeeEmployeeType)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Employee Role.
    ''' </summary>
    ''' <remarks>
    ''' Table: EmployeeRoles.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property EmployeeRoles() As Data.Entity.DbSet(Of EmployeeRole)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Audit Log.
    ''' </summary>
    ''' <remarks>
    ''' Table: AuditLogs.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property AuditLogs() As Data.Entity.DbSet(Of AuditLog)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Audit Log Action Types.
    ''' </summary>
    ''' <remarks>
    ''' Table: AuditLogActionTypes.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property AuditLogActionTypes() As Data.Entity.DbSet(Of AuditLogActionType)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Audit Log Histories.
    ''' </summary>
    ''' <remarks>
    ''' Table: AuditLogHistories.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property AuditLogHistories() As Data.Entity.DbSet(Of AuditLogHistory)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Auto Post Times.
    ''' </summary>
    ''' <remarks>
    ''' Table: TKLocationAutoPostTimes.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property TKLocationAutoPostTimes() As Data.Entity.DbSet(Of TKLocationAutoPostTime)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' TK scouter leave types. 
    ''' </summary>
    ''' <remarks>
    ''' Table: ScouterLeaveTypes.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property ScouterLeaveTypes() As Data.Entity.DbSet(Of ScouterLeaveType)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' TK device leave keys.
    ''' </summary>
    ''' <remarks>
    ''' Table: TKDeviceLeaveKeys.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property TKDeviceLeaveKeys() As Data.Entity.DbSet(Of TKDeviceLeaveKey)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' WFRequestTypeClosingAgents Table.
    ''' </summary>
    ''' <remarks>
    ''' Table: WFRequestTypeClosingAgents.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property WFRequestTypeClosingAgents() As Data.Entity.DbSet(Of WFRequestTypeClosingAgent)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' WFRequestTypeImpact Table.
    ''' </summary>
    ''' <remarks>
    ''' Table: WFRequestTypeImpacts.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property WFRequestTypeImpacts() As Data.Entity.DbSet(Of WFRequestTypeImpact)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Allowances Array
    ''' </summary>
    ''' <remarks>
    ''' Table: AllowancesArrays
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property AllowancesArrays() As Data.Entity.DbSet(Of AllowancesArray)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Custody Items Array
    ''' </summary>
    ''' <remarks>
    ''' Table: CustodyItemsArrays
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property CustodyItemsArrays() As Data.Entity.DbSet(Of CustodyItemsArray)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deductions Array
    ''' </summary>
    ''' <remarks>
    ''' Table: DeductionsArrays
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property DeductionsArrays() As Data.Entity.DbSet(Of DeductionsArray)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Degrees Array
    ''' </summary>
    ''' <remarks>
    ''' Table: DegreesArrays
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property DegreesArrays() As Data.Entity.DbSet(Of DegreesArray)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Employment CheckList Array.
    ''' </summary>
    ''' <remarks>
    ''' Table: EmploymentCheckListArrays.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property EmploymentCheckListArrays() As Data.Entity.DbSet(Of EmploymentCheckListArray)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Employment TK Errors Array.
    ''' </summary>
    ''' <remarks>
    ''' Table: TKErrorsArrays
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property TKErrorsArrays() As Data.Entity.DbSet(Of TKErrorsArray)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Auditlog fields.
    ''' </summary>
    ''' <remarks>
    ''' Table: AuditLogFields.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property AuditLogFields() As Data.Entity.DbSet(Of AuditLogField)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Auditlog tables.
    ''' </summary>
    ''' <remarks>
    ''' Table: AuditLogTables.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property AuditLogTables() As Data.Entity.DbSet(Of AuditLogTable)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' BOTCodeSetups
    ''' </summary>
    ''' <remarks>
    ''' Table: BOTCodes.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property BOTCodeSetups() As Data.Entity.DbSet(Of BOTCodeSetup)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' BOTCodeSources
    ''' </summary>
    ''' <remarks>
    ''' Table: BOTCodeSources.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property BOTCodeSources() As Data.Entity.DbSet(Of BOTCodeSource)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' BOVoucher
    ''' </summary>
    ''' <remarks>
    ''' Table: BOVoucher.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property BOVouchers() As Data.Entity.DbSet(Of BOVoucher)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' BOVoucherDetail
    ''' </summary>
    ''' <remarks>
    ''' Table: BOVoucherDetail.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property BOVoucherDetails() As Data.Entity.DbSet(Of BOVoucherDetail)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Audit Log Details.
    ''' </summary>
    ''' <remarks>
    ''' Table: AuditLogDetails.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property AuditLogDetails() As Data.Entity.DbSet(Of AuditLogDetail)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Audit Log Details Histories.
    ''' </summary>
    ''' <remarks>
    ''' Table: AuditLogDetailsHistories.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property AuditLogDetailsHistories() As Data.Entity.DbSet(Of AuditLogDetailsHistory)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' BOVoucherTypeSetup
    ''' </summary>
    ''' <remarks>
    ''' Table: BOVoucherTypeSetups.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property BOVoucherTypeSetups() As Data.Entity.DbSet(Of BOVoucherTypeSetup)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' CustomReportComputedField
    ''' </summary>
    ''' <remarks>
    ''' Table: CustomReportComputedFields.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property CustomReportComputedFields() As Data.Entity.DbSet(Of CustomReportComputedField)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' CustomReport
    ''' </summary>
    ''' <remarks>
    ''' Table: CustomReports.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property CustomReports() As Data.Entity.DbSet(Of CustomReport)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' ReportSignature
    ''' </summary>
    ''' <remarks>
    ''' Table: ReportSignatures.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property ReportSignatures() As Data.Entity.DbSet(Of ReportSignature)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' NotificationMethods
    ''' </summary>
    ''' <remarks>
    ''' Table: NotificationMethods.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property NotificationMethods() As Data.Entity.DbSet(Of NotificationMethod)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' WFNotificationRules
    ''' </summary>
    ''' <remarks>
    ''' Table: WFNotificationRules.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property WFNotificationRules() As Data.Entity.DbSet(Of WFNotificationRule)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Roles
    ''' </summary>
    ''' <remarks>
    ''' Table: Roles.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property Roles() As Data.Entity.DbSet(Of Role)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' AuditLogTablesArray
    ''' </summary>
    ''' <remarks>
    ''' Table: AuditLogTablesArrays.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property AuditLogTablesArrays() As Data.Entity.DbSet(Of AuditLogTablesArray)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' ServiceYearsType
    ''' </summary>
    ''' <remarks>
    ''' Table: ServiceYearsTypes.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property ServiceYearsTypes() As Data.Entity.DbSet(Of ServiceYearsType)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' System Collection Employee
    ''' </summary>
    ''' <remarks>
    ''' Table: SystemCollectionEmployees.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property SystemCollectionEmployees() As Data.Entity.DbSet(Of SystemCollectionEmployee)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Text Encoding Type
    ''' </summary>
    ''' <remarks>
    ''' Table: TextEncodingTypes.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property TextEncodingTypes() As Data.Entity.DbSet(Of TextEncodingType)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Calendar Type
    ''' </summary>
    ''' <remarks>
    ''' Table: CalendarTypes.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property CalendarTypes() As Data.Entity.DbSet(Of CalendarType)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Notification State
    ''' </summary>
    ''' <remarks>
    ''' Table: NotificationStates.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property NotificationStates() As Data.Entity.DbSet(Of NotificationState)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Employee Notifications
    ''' </summary>
    ''' <remarks>
    ''' Table: WFEmployeeNotifications.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property WFEmployeeNotifications() As Data.Entity.DbSet(Of WFEmployeeNotification)
  

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' WFEmployeeNotificationsLog
    ''' </summary>
    ''' <remarks>
    ''' Table: WFEmployeeNotificationsLog.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property WFEmployeeNotificationsLogs() As Data.Entity.DbSet(Of WFEmployeeNotificationsLog)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' tk interface details.
    ''' </summary>
    ''' <remarks>
    ''' Table: TKInterfaceDetails.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property TKInterfaceDetails() As Data.Entity.DbSet(Of TKInterfaceDetail)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' tk interface leaves.
    ''' </summary>
    ''' <remarks>
    ''' Table: TKInterfaceLeaves.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property TKInterfaceLeaves() As Data.Entity.DbSet(Of TKInterfaceLeaf)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' tk interfaces.
    ''' </summary>
    ''' <remarks>
    ''' Table: TKInterfaces.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property TKInterfaces() As Data.Entity.DbSet(Of TKInterface)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets or sets the Employee Notifications.
    ''' </summary>
    ''' <remarks>
    ''' Table: EmployeeNotifications.
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property EmployeeNotifications() As Data.Entity.DbSet(Of EmployeeNotification)

End Class
