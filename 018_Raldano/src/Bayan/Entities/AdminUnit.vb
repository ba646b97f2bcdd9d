' Holds one administrative unit of a property as plain data, with references to other AdminUnit
' objects and to the many entity sets tied to a unit. Collection properties start as empty
' HashSets on a new instance, while single references start as Nothing. Read-only members build
' text from the stored fields: CompositeKey and ParentCompositeKey give pipe-joined keys that let
' a unit be matched to its parent, and UnitCodeName joins code and name for display. A further
' group of read-only aliases (ID, Code, ParentCode, Account, AdminUnitCode, Description) exposes
' the same data under the names other payroll code reads.
Namespace Bayan.Entities
Public Class AdminUnit
    
    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property UnitID As Integer

    Public Property UnitCode As String

    Public Property UnitName As String

    Public Property UnitNameAlternate As String

    ''' <summary>
    ''' Nothing means no parent ID is stored; ParentCompositeKey then ends with an empty last
    ''' segment.
    ''' </summary>
    Public Property ParentUnitID As Nullable(Of Integer)

    Public Property DefaultShiftCode As String

    ''' <summary>
    ''' Starts True, so a unit created in code is active until Active is set to False.
    ''' </summary>
    Public Property Active As Boolean = True

    Public Property RecordOrder As Nullable(Of Integer)

    Public Property InterfaceCode As String

    Public Property UnitHeadPropertyCode As String

    Public Property UnitHeadNumber As String

    Public Property UnitLevel As Integer

    Public Property BOTCodeValue As String

    ''' <summary>
    ''' Together with ParentUnit below, this links units to other units of the same AdminUnit type:
    ''' a set here and a single reference there.
    ''' </summary>
    Public Overridable Property AdminUnits_ParentUnitID As ICollection(Of AdminUnit) = New HashSet(Of AdminUnit)

    Public Overridable Property ParentUnit As AdminUnit

    Public Overridable Property CustodyItems As ICollection(Of CustodyItem) = New HashSet(Of CustodyItem)

    Public Overridable Property MonthlyPayrolls As ICollection(Of MonthlyPayroll) = New HashSet(Of MonthlyPayroll)

    Public Overridable Property PropertyAllowances As ICollection(Of PropertyAllowance) = New HashSet(Of PropertyAllowance)

    Public Overridable Property PropertyDeductions As ICollection(Of PropertyDeduction) = New HashSet(Of PropertyDeduction)

    Public Overridable Property TRCourseUnits As ICollection(Of TRCourseUnit) = New HashSet(Of TRCourseUnit)

    Public Overridable Property TRUnitTrainingNeeds As ICollection(Of TRUnitTrainingNeed) = New HashSet(Of TRUnitTrainingNeed)

    Public Overridable Property UnitOccupations As ICollection(Of UnitOccupation) = New HashSet(Of UnitOccupation)

    Public Overridable Property WFRequestTypeRules As ICollection(Of WFRequestTypeRule) = New HashSet(Of WFRequestTypeRule)

    Public Overridable Property Employee_UnitHeadNumber As Employee

    Public Overridable Property Employees_PayrollUnitID As ICollection(Of Employee) = New HashSet(Of Employee)

    Public Overridable Property TRUnitTargets As ICollection(Of TRUnitTarget) = New HashSet(Of TRUnitTarget)

    Public Overridable Property WFRequestTypeRuleSignatures As ICollection(Of WFRequestTypeRuleSignature) = New HashSet(Of WFRequestTypeRuleSignature)

    Public Overridable Property [Property] As [Property]

    ''' <summary>
    ''' WFRequesterRules and WFRequesterRules1 are two distinct HashSet instances of the same type,
    ''' so adding to one leaves the other unchanged.
    ''' </summary>
    Public Overridable Property WFRequesterRules As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)

    Public Overridable Property WFRequesterRules1 As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)

    Public Overridable Property SystemCollectionAdminUnits As ICollection(Of SystemCollectionAdminUnit) = New HashSet(Of SystemCollectionAdminUnit)

    Public Overridable Property AdminUnitsArrays As ICollection(Of AdminUnitsArray) = New HashSet(Of AdminUnitsArray)

    Public Overridable Property Users_DefaultUnitID As ICollection(Of User) = New HashSet(Of User)

    Public Overridable Property UserUnits As ICollection(Of UserUnit) = New HashSet(Of UserUnit)

    Public Overridable Property BOAllowanceMappings As ICollection(Of BOAllowanceMapping) = New HashSet(Of BOAllowanceMapping)

    Public Overridable Property BODeductionMappings As ICollection(Of BODeductionMapping) = New HashSet(Of BODeductionMapping)

    Public Overridable Property BODueSalaryMappings As ICollection(Of BODueSalaryMapping) = New HashSet(Of BODueSalaryMapping)

    Public Overridable Property BOIndemnityMappings As ICollection(Of BOIndemnityMapping) = New HashSet(Of BOIndemnityMapping)

    Public Overridable Property BOStatisticMappings As ICollection(Of BOStatisticMapping) = New HashSet(Of BOStatisticMapping)

    Public Overridable Property BOTicketMappings As ICollection(Of BOTicketMapping) = New HashSet(Of BOTicketMapping)

    Public Overridable Property BOVacationTypeMappings As ICollection(Of BOVacationTypeMapping) = New HashSet(Of BOVacationTypeMapping)

    Public Overridable Property TKShift As TKShift

    ''' <summary>
    ''' The NewUnitID and OldUnitID sets are separate instances of the same type, told apart only by
    ''' their names.
    ''' </summary>
    Public Overridable Property EmployeeMovementUnits_NewUnitID As ICollection(Of EmployeeMovementUnit) = New HashSet(Of EmployeeMovementUnit)

    Public Overridable Property EmployeeMovementUnits_OldUnitID As ICollection(Of EmployeeMovementUnit) = New HashSet(Of EmployeeMovementUnit)

    Public Overridable Property EventRuleNotifications As ICollection(Of EventRuleNotification) = New HashSet(Of EventRuleNotification)

    Public Overridable Property EmployeeAdminUnits As ICollection(Of EmployeeAdminUnit) = New HashSet(Of EmployeeAdminUnit)

    Public Overridable Property ReportSignatures As ICollection(Of ReportSignature) = New HashSet(Of ReportSignature)
    ''' <summary>
    ''' Joins ClusterCode, PropertyCode and UnitID with "|": "C1", "P2" and 7 give "C1|P2|7". The
    ''' &amp; operator turns a Nothing code into an empty segment, so a missing ClusterCode gives
    ''' "|P2|7".
    ''' </summary>
    Public ReadOnly Property CompositeKey As String
        Get
            Return ClusterCode & "|" & PropertyCode & "|" & UnitID.ToString
        End Get
    End Property

    ''' <summary>
    ''' Builds the same shape from ParentUnitID, so it equals the parent's CompositeKey when both
    ''' units share ClusterCode and PropertyCode: ParentUnitID 3 gives "C1|P2|3". With no
    ''' ParentUnitID, Nullable ToString returns an empty string and the result is "C1|P2|".
    ''' </summary>
    Public ReadOnly Property ParentCompositeKey As String
        Get
            Return ClusterCode & "|" & PropertyCode & "|" & ParentUnitID.ToString
        End Get
    End Property
    ''' <summary>
    ''' Display text of the form "code - name": "A10" and "Sales" give "A10 - Sales"; a Nothing
    ''' UnitName leaves "A10 - ".
    ''' </summary>
    Public ReadOnly Property UnitCodeName As String
        Get
            Return UnitCode & " - " & UnitName
        End Get
    End Property

    ''' <summary>
    ''' Same format as UnitCodeName but with UnitNameAlternate after the separator.
    ''' </summary>
    Public ReadOnly Property UnitCodeNameAlternate As String
        Get
            Return UnitCode & " - " & UnitNameAlternate
        End Get
    End Property

    ''' <summary>
    ''' Starts as an empty List on every instance; unlike the HashSet navigations it keeps insertion
    ''' order and allows duplicates.
    ''' </summary>
    Public Property ParentAdminUnits As New List(Of AdminUnit)
    ''' <summary>
    ''' The unit's UnitID, read as ID by the payroll closure checks.
    ''' </summary>
    Public ReadOnly Property ID As Integer
        Get
            Return UnitID
        End Get
    End Property
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.AccrualVoucherViews.vb.
    Public Property UNITTYPE As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.AccrualVoucherViews.vb.
    Public Property UNITPATH As String
    ''' <summary>
    ''' The unit's code, its parent's code and the back office account of its statistic mapping,
    ''' under the names the voucher views (PR.BOVoucher) read them by.
    ''' </summary>
    Public ReadOnly Property Code As String
        Get
            Return UnitCode
        End Get
    End Property
    Public ReadOnly Property ParentCode As String
        Get
            ' Reads through the ParentUnit reference, not ParentUnitID, so it returns Nothing
            ' whenever ParentUnit is not set, even if ParentUnitID has a value.
            Return If(ParentUnit Is Nothing, Nothing, ParentUnit.UnitCode)
        End Get
    End Property
    Public ReadOnly Property Account As BOAccount
        Get
            ' Skips statistic mappings whose AccountNumber is Nothing or empty and returns the
            ' BOAccount of the first remaining one in the collection's enumeration order, or
            ' Nothing when none has a number; the result can also be Nothing if that mapping's
            ' BOAccount reference is not set.
            Return BOStatisticMappings.Where(Function(M) Not String.IsNullOrEmpty(M.AccountNumber)).Select(Function(M) M.BOAccount).FirstOrDefault
        End Get
    End Property
    ''' <summary>
    ''' The unit's code and name under the names the payroll voucher view (PR.PayrollVoucherViews) reads them by.
    ''' </summary>
    Public ReadOnly Property AdminUnitCode As String
        Get
            Return UnitCode
        End Get
    End Property
    Public ReadOnly Property Description As String
        Get
            Return UnitName
        End Get
    End Property
End Class
End Namespace
