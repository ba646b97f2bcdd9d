' Describes each table covered by audit logging: descriptions in two cultures, trigger flags from
' an XML definition, the fields to log per operation, SQL filter fragments, a parent table and
' extra identifier columns. GetAll walks the XML "Table" elements and constructs one instance per
' TableName. The constructor pulls data from ResourceManager and AuditLogField, then applies
' hard-coded rules keyed by table name. Several strings and lists are set only for specific table
' names, so other tables keep their defaults.
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews
Public Class AuditLogTable

    Public Property TableName As String
    Public Property TableDescription As String
    Public Property TableDescriptionAlternate As String
    Public Property CreateInsertTrigger As Boolean
    Public Property CreateDeleteTrigger As Boolean
    Public Property AffectPayrollCalculation As Boolean
    Public Property InsertCondition As String
    Public Property UpdateCondition As String
    Public Property DeleteCondition As String
    ''' <summary>
    ''' LogFields is the default field set. InsertLogFields and DeleteLogFields fall back to this
    ''' same list object when they have no entries of their own.
    ''' </summary>
    Public Property LogFields As List(Of AuditLogField)
    Public Property InsertLogFields As List(Of AuditLogField)
    Public Property DeleteLogFields As List(Of AuditLogField)
    Public Property IsEmployeeTable As Boolean = False
    Public Property ParentTableName As String
    ''' <summary>
    ''' The constructor replaces this initial value, so after construction it holds the list
    ''' returned by GetAdditionalIdentifierColumns.
    ''' </summary>
    Public Property AdditionalIdentifierColumns As List(Of String) = New List(Of String)

    Sub New(ByVal TableName As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
        Dim rt1 As ResourceType = ResourceType.AuditLogTables
        Dim rt2 As XmlType = XmlType.AuditLogTables

        Me.TableName = TableName

        TableDescription = ResourceManager.GetResourceValue(rt1, Me.TableName, DefaultLanguageCultureCode)
        TableDescriptionAlternate = ResourceManager.GetResourceValue(rt1, Me.TableName, AlternateLanguageCultureCode)

        ' Each flag is read from the XML element whose TableName attribute matches this table's
        ' name.
        CreateInsertTrigger = ResourceManager.GetXMLAttribute(rt2, "CreateInsertTrigger", "TableName", Me.TableName)
        CreateDeleteTrigger = ResourceManager.GetXMLAttribute(rt2, "CreateDeleteTrigger", "TableName", Me.TableName)
        AffectPayrollCalculation = ResourceManager.GetXMLAttribute(rt2, "AffectPayrollCalculation", "TableName", Me.TableName)
        IsEmployeeTable = ResourceManager.GetXMLAttribute(rt2, "IsEmployeeTable", "TableName", Me.TableName)

        LogFields = AuditLogField.GetTableLogFields(TableName, DefaultLanguageCultureCode, AlternateLanguageCultureCode)

        InsertLogFields = AuditLogField.GetTableInsertLogFields(TableName, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        ' When the table defines no insert-specific fields, the insert list becomes the same
        ' object as LogFields, not a copy, so adding to one also changes the other.
        If InsertLogFields.Count = 0 Then
            InsertLogFields = LogFields
        End If

        DeleteLogFields = AuditLogField.GetTableDeleteLogFields(TableName, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        If DeleteLogFields.Count = 0 Then
            DeleteLogFields = LogFields
        End If

        ' These conditions are SQL predicate fragments written against the aliases i and d. For
        ' tables not named here, all three stay Nothing. Listed tables set an empty string where
        ' no filter applies, so callers may see either value meaning no condition.
        Select Case TableName
            Case "EmployeeTickets"
                InsertCondition = "i.AddedBySystem = 0"
                DeleteCondition = "d.AddedBySystem = 0"
                UpdateCondition = "d.AddedBySystem = 0"
            Case "EmployeeVacations"
                InsertCondition = "i.AdjustmentFlag in ('N','A','D','S','L')"
                DeleteCondition = "d.AdjustmentFlag in ('N','A','D','S','L')"
                UpdateCondition = "d.AdjustmentFlag in ('N','A','D','S','L')"
            Case "LoanPayments"
                InsertCondition = "i.IsCashPayment <> 0"
                DeleteCondition = "d.IsCashPayment <> 0"
                UpdateCondition = "d.IsCashPayment <> 0"
            Case "MonthlyPayrollAllowances"
                InsertCondition = "i.AllowanceAmount <> 0"
                DeleteCondition = "d.AllowanceAmount <> 0"
                UpdateCondition = ""
            Case "MonthlyPayrollDeductions"
                InsertCondition = "i.DeductionAmount <> 0"
                DeleteCondition = "d.DeductionAmount <> 0"
                UpdateCondition = ""
            Case "TKRecords"
                InsertCondition = "i.CreatedBy is not null"
                DeleteCondition = ""
                ' For TKRecords the update filter checks alias i, while the EmployeeTickets,
                ' EmployeeVacations and LoanPayments update filters check d.
                UpdateCondition = "i.LastModifiedBy is not null"
            Case "TKDailySheet"
                InsertCondition = ""
                DeleteCondition = ""
                UpdateCondition = "i.LastModifiedBy is not null"
            Case "MonthlyPayroll"
                InsertCondition = ""
                DeleteCondition = ""
                UpdateCondition = "i.Calculated = 0"
        End Select

        ' ParentTableName stays Nothing for any table not listed here; for example,
        ' "EmployeeTickets" has no parent.
        Select Case TableName
            Case "EmployeeMovementAllowances", "EmployeeMovementBonusEligibilities", "EmployeeMovementContractMaritalStates", "EmployeeMovementDetails", "EmployeeMovementEmployeeTypes", "EmployeeMovementGrades", "EmployeeMovementIncreases", "EmployeeMovementOccupations", "EmployeeMovementOvertimeEligibilities", "EmployeeMovementServiceCharges", "EmployeeMovementTicketEntitlements", "EmployeeMovementUnits"
                ParentTableName = "EmployeeMovements"
            Case "LoanInstallments", "LoanPayments"
                ParentTableName = "Loans"
            Case "EventRuleNotifications"
                ParentTableName = "EventRules"
        End Select

        AdditionalIdentifierColumns = GetAdditionalIdentifierColumns(Me.TableName)
    End Sub

    Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of AuditLogTable)
        Dim l As AuditLogTable
        Dim lst As New List(Of AuditLogTable)
        Dim rt As XmlType = XmlType.AuditLogTables

        ' Only elements with local name "Table" are used. Each must carry a TableName attribute,
        ' because its Value is read without a check.
        For Each item In ResourceManager.GetXMLRecords(rt).Where(Function(x) x.Name.LocalName = "Table")
            l = New AuditLogTable(item.Attribute("TableName").Value, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            lst.Add(l)
        Next

        Return lst
    End Function

    ''' <summary>
    ''' Returns a new list on every call. Unlisted tables get an empty list, never Nothing. Columns
    ''' are added in the order given; for example, "EmployeeMovements" yields PropertyCode,
    ''' EmployeeNumber, MovementDate.
    ''' </summary>
    Private Function GetAdditionalIdentifierColumns(ByVal TableName As String) As List(Of String)
        Dim lst As New List(Of String)

        Select Case TableName
            Case "EmployeeBanks"
                lst.Add("EmployeeNumber")
            Case "BOAllowanceMappings", "BODeductionMappings", "BODueSalaryMappings", "BOIndemnityMappings", "BOStatisticMappings", "BOTicketMappings", "BOVacationTypeMappings"
                lst.Add("RuleNumber")
            Case "EmployeeMovements"
                lst.Add("PropertyCode")
                lst.Add("EmployeeNumber")
                lst.Add("MovementDate")
            Case "EmployeePrepayments"
                lst.Add("EmployeeNumber")
                lst.Add("VacationStartDate")
            Case "EmployeeRecognitions"
                lst.Add("PropertyCode")
                lst.Add("EmployeeNumber")
                lst.Add("RecognitionDate")
            Case "EmployeeSuspensions"
                lst.Add("EmployeeNumber")
                lst.Add("StartDate")
            Case "EmployeeWarnings"
                lst.Add("PropertyCode")
                lst.Add("EmployeeNumber")
                lst.Add("WarningDate")
            Case "EventRuleNotifications"
                lst.Add("NotificationNumber")
            Case "EventRules"
                lst.Add("RuleNumber")
            Case "WFEmailTemplateRules"
                lst.Add("RuleNumber")
            Case "WFNotificationRules"
                lst.Add("RuleNumber")
        End Select

        Return lst
    End Function

End Class
End Namespace
