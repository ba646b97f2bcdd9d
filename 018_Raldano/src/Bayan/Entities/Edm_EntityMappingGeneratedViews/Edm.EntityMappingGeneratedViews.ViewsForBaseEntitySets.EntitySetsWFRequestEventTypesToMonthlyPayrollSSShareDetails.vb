Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019

        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Each GetViewNNN method returns one pre-generated view. The key names an entity set in
        ''' the BayanEntities container. The value is the Entity SQL query that builds that set from
        ''' the matching BayanModelStoreContainer table. Every call builds a new pair from constant
        ''' text only, so calls have no side effects and can run in any order.
        ''' </summary>
        Private Function GetView582() As KeyValuePair(Of String, String)
            ' The text after -- is an Entity SQL comment that runs to the end of its line. The
            ' vbCrLf that closes each Constructing line is therefore required. Joining that line
            ' to the next would comment out the type constructor and leave SELECT VALUE with
            ' nothing to select.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.WFRequestEventTypes", vbCrLf &
                "    SELECT VALUE -- Constructing WFRequestEventTypes" & vbCrLf &
                "        [BayanModel.WFRequestEventType](T1.WFRequestEventType_ClusterCode, T1.WFRequestEventType_EventTypeID, T1.WFRequestEventType_EventTypeName, T1.WFRequestEventType_EventTypeNameAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS WFRequestEventType_ClusterCode, " & vbCrLf &
                "            T.EventTypeID AS WFRequestEventType_EventTypeID, " & vbCrLf &
                "            T.EventTypeName AS WFRequestEventType_EventTypeName, " & vbCrLf &
                "            T.EventTypeNameAlternate AS WFRequestEventType_EventTypeNameAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.WFRequestEventTypes AS T" & vbCrLf &
                "    ) AS T1")
            ' The query text starts with vbCrLf, so SELECT VALUE begins on its own line, and
            ' Entity SQL treats that leading line break as whitespace. The key uses the conceptual
            ' prefix BayanEntities, while the FROM clause names the store side through
            ' BayanModelStoreContainer. This one pair is what ties the conceptual set to its store
            ' table.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for WFRequestIndirectActors from four columns. A store row with
        ''' ClusterCode c, IndirectActorID i, ActorID a and DesignationID d becomes four aliased
        ''' columns plus _from0 in the inner SELECT. The outer constructor then reads them through
        ''' T1 as c, i, a, d to make one WFRequestIndirectActor per row.
        ''' </summary>
        Private Function GetView583() As KeyValuePair(Of String, String)
            ' The constructor arguments are positional. Entity SQL fills the properties of
            ' BayanModel.WFRequestIndirectActor in the order that type declares them, so these
            ' arguments must follow the model's property order, not the order of the table's
            ' columns.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.WFRequestIndirectActors", vbCrLf &
                "    SELECT VALUE -- Constructing WFRequestIndirectActors" & vbCrLf &
                "        [BayanModel.WFRequestIndirectActor](T1.WFRequestIndirectActor_ClusterCode, T1.WFRequestIndirectActor_IndirectActorID, T1.WFRequestIndirectActor_ActorID, T1.WFRequestIndirectActor_DesignationID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS WFRequestIndirectActor_ClusterCode, " & vbCrLf &
                "            T.IndirectActorID AS WFRequestIndirectActor_IndirectActorID, " & vbCrLf &
                "            T.ActorID AS WFRequestIndirectActor_ActorID, " & vbCrLf &
                "            T.DesignationID AS WFRequestIndirectActor_DesignationID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.WFRequestIndirectActors AS T" & vbCrLf &
                "    ) AS T1")
            ' The pair returned here holds only two strings, the prefixed set name and the query.
            ' KeyValuePair is a structure, so the caller gets its own copy of the pair and not a
            ' shared instance.
            Return result
        End Function

        ''' <summary>
        ''' Builds the WFRequestStates view. Its identifying column is RequestStateCode, a code
        ''' rather than an ID, and the four columns map one to one. A row (c, s, n, alt) is aliased
        ''' as WFRequestState_ClusterCode through WFRequestState_RequestStateNameAlternate and then
        ''' becomes WFRequestState(c, s, n, alt).
        ''' </summary>
        Private Function GetView584() As KeyValuePair(Of String, String)
            ' _from0 is a constant True that the outer query never reads. There is no WHERE
            ' clause, so every row of the table becomes one entity, and an empty table gives an
            ' empty set.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.WFRequestStates", vbCrLf &
                "    SELECT VALUE -- Constructing WFRequestStates" & vbCrLf &
                "        [BayanModel.WFRequestState](T1.WFRequestState_ClusterCode, T1.WFRequestState_RequestStateCode, T1.WFRequestState_RequestStateName, T1.WFRequestState_RequestStateNameAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS WFRequestState_ClusterCode, " & vbCrLf &
                "            T.RequestStateCode AS WFRequestState_RequestStateCode, " & vbCrLf &
                "            T.RequestStateName AS WFRequestState_RequestStateName, " & vbCrLf &
                "            T.RequestStateNameAlternate AS WFRequestState_RequestStateNameAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.WFRequestStates AS T" & vbCrLf &
                "    ) AS T1")
            ' The whole query is one string that nests a derived table: the base table alias T
            ' sits inside the derived table T1, and the outer SELECT VALUE reads only from T1.
            ' Removing the parentheses or the closing AS T1 would leave the outer references to T1
            ' undefined.
            Return result
        End Function

        ''' <summary>
        ''' Builds the PaymentDurations view. The inner SELECT renames each column by adding the
        ''' prefix PaymentDuration_, so PaymentDurationCode becomes
        ''' PaymentDuration_PaymentDurationCode, and the outer query uses only those prefixed names.
        ''' Renaming a column therefore means editing the T. reference, the alias and the T1.
        ''' argument together.
        ''' </summary>
        Private Function GetView585() As KeyValuePair(Of String, String)
            ' These strings must stay in step with the mapping. Entity Framework checks
            ' pre-generated views against the model when it loads them, so changing the model or a
            ' table without regenerating these views makes loading fail rather than map the wrong
            ' columns.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.PaymentDurations", vbCrLf &
                "    SELECT VALUE -- Constructing PaymentDurations" & vbCrLf &
                "        [BayanModel.PaymentDuration](T1.PaymentDuration_ClusterCode, T1.PaymentDuration_PaymentDurationCode, T1.PaymentDuration_PaymentDurationName, T1.PaymentDuration_PaymentDurationNameAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS PaymentDuration_ClusterCode, " & vbCrLf &
                "            T.PaymentDurationCode AS PaymentDuration_PaymentDurationCode, " & vbCrLf &
                "            T.PaymentDurationName AS PaymentDuration_PaymentDurationName, " & vbCrLf &
                "            T.PaymentDurationNameAlternate AS PaymentDuration_PaymentDurationNameAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.PaymentDurations AS T" & vbCrLf &
                "    ) AS T1")
            ' In this pair the set name and the store table name are the same word,
            ' PaymentDurations. That is not true for every view in this class, since Overtimes
            ' reads a differently named table.
            Return result
        End Function

        ''' <summary>
        ''' Builds the TKErrors view with four constructor arguments. The code and both descriptions
        ''' pass straight through, so a description stored as null reaches the entity as null, and
        ''' no default value is put in its place.
        ''' </summary>
        Private Function GetView586() As KeyValuePair(Of String, String)
            ' The type's properties are TKErrorDescription and TKErrorDescriptionAlternate, not
            ' Name fields, so each alias keeps that wording to match the constructor argument.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.TKErrors", vbCrLf &
                "    SELECT VALUE -- Constructing TKErrors" & vbCrLf &
                "        [BayanModel.TKError](T1.TKError_ClusterCode, T1.TKError_TKErrorCode, T1.TKError_TKErrorDescription, T1.TKError_TKErrorDescriptionAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS TKError_ClusterCode, " & vbCrLf &
                "            T.TKErrorCode AS TKError_TKErrorCode, " & vbCrLf &
                "            T.TKErrorDescription AS TKError_TKErrorDescription, " & vbCrLf &
                "            T.TKErrorDescriptionAlternate AS TKError_TKErrorDescriptionAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.TKErrors AS T" & vbCrLf &
                "    ) AS T1")
            ' The key, BayanEntities.TKErrors, must spell the set name exactly as it appears in
            ' the key string. A typo there would separate this query from the set it is meant to
            ' define, even if the query text itself is correct.
            Return result
        End Function

        ''' <summary>
        ''' Builds the WFRequestActors view. A row with ClusterCode c, ActorID a, ActorName n and
        ''' ActorNameAlternate alt yields WFRequestActor(c, a, n, alt). The derived table T1 neither
        ''' groups nor joins, so the entity count always equals the row count of WFRequestActors.
        ''' </summary>
        Private Function GetView587() As KeyValuePair(Of String, String)
            ' ActorID is read directly here. WFRequestIndirectActors reads the same column name
            ' separately, and neither view joins to the other.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.WFRequestActors", vbCrLf &
                "    SELECT VALUE -- Constructing WFRequestActors" & vbCrLf &
                "        [BayanModel.WFRequestActor](T1.WFRequestActor_ClusterCode, T1.WFRequestActor_ActorID, T1.WFRequestActor_ActorName, T1.WFRequestActor_ActorNameAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS WFRequestActor_ClusterCode, " & vbCrLf &
                "            T.ActorID AS WFRequestActor_ActorID, " & vbCrLf &
                "            T.ActorName AS WFRequestActor_ActorName, " & vbCrLf &
                "            T.ActorNameAlternate AS WFRequestActor_ActorNameAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.WFRequestActors AS T" & vbCrLf &
                "    ) AS T1")
            ' The returned query ends at the closing ") AS T1" with no trailing line break, as the
            ' other views in this class do. Only the leading vbCrLf and the ones between lines
            ' shape the text.
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementDetails view, the shortest in this class, with three
        ''' arguments: ClusterCode, MovementID and MovementTypeID. The inner SELECT therefore yields
        ''' four columns, the three aliased values plus _from0, and the constructor uses the first
        ''' three.
        ''' </summary>
        Private Function GetView588() As KeyValuePair(Of String, String)
            ' This type has only three properties. A column added to EmployeeMovementDetails
            ' appears on the entity only after the model property, the alias and the constructor
            ' argument are all added together.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.EmployeeMovementDetails", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovementDetails" & vbCrLf &
                "        [BayanModel.EmployeeMovementDetail](T1.EmployeeMovementDetail_ClusterCode, T1.EmployeeMovementDetail_MovementID, T1.EmployeeMovementDetail_MovementTypeID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovementDetail_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovementDetail_MovementID, " & vbCrLf &
                "            T.MovementTypeID AS EmployeeMovementDetail_MovementTypeID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovementDetails AS T" & vbCrLf &
                "    ) AS T1")
            ' MovementTypeID is copied as a plain value into the detail entity. The MovementTypes
            ' view reads the same column name from its own table, but this query does not join to
            ' it.
            Return result
        End Function

        ''' <summary>
        ''' Builds the MovementTypes view with five arguments, the fifth being Used. A row (c, m,
        ''' name, alt, u) becomes MovementType(c, m, name, alt, u), with u keeping whatever value
        ''' the column stores, including null if the column allows it.
        ''' </summary>
        Private Function GetView589() As KeyValuePair(Of String, String)
            ' Used is passed through unchanged. With no filter on it, the set holds used and
            ' unused movement types alike.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.MovementTypes", vbCrLf &
                "    SELECT VALUE -- Constructing MovementTypes" & vbCrLf &
                "        [BayanModel.MovementType](T1.MovementType_ClusterCode, T1.MovementType_MovementTypeID, T1.MovementType_MovementTypeName, T1.MovementType_MovementTypeNameAlternate, T1.MovementType_Used)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MovementType_ClusterCode, " & vbCrLf &
                "            T.MovementTypeID AS MovementType_MovementTypeID, " & vbCrLf &
                "            T.MovementTypeName AS MovementType_MovementTypeName, " & vbCrLf &
                "            T.MovementTypeNameAlternate AS MovementType_MovementTypeNameAlternate, " & vbCrLf &
                "            T.Used AS MovementType_Used, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.MovementTypes AS T" & vbCrLf &
                "    ) AS T1")
            ' The returned text lists the five aliases in the same order as the five constructor
            ' arguments. Adding a sixth property means adding the alias in the inner SELECT and
            ' the argument in the matching position of the constructor.
            Return result
        End Function

        ''' <summary>
        ''' Builds the TKShifts view from twelve columns plus _from0, with twelve constructor
        ''' arguments. Offday1 and Offday2 are two separate columns placed side by side, sixth and
        ''' seventh, just before the time fields.
        ''' </summary>
        Private Function GetView590() As KeyValuePair(Of String, String)
            ' StartTime, EndTime, ShiftHours, WorkingHours and OTRateHours are each read from
            ' their own column. The view derives none of them from the others, so stored values
            ' that disagree reach the entity as they are.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.TKShifts", vbCrLf &
                "    SELECT VALUE -- Constructing TKShifts" & vbCrLf &
                "        [BayanModel.TKShift](T1.TKShift_ClusterCode, T1.TKShift_PropertyCode, T1.TKShift_ShiftCode, T1.TKShift_ShiftName, T1.TKShift_ShiftNameAlternate, T1.TKShift_Offday1, T1.TKShift_Offday2, T1.TKShift_StartTime, T1.TKShift_EndTime, T1.TKShift_ShiftHours, T1.TKShift_WorkingHours, T1.TKShift_OTRateHours)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS TKShift_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS TKShift_PropertyCode, " & vbCrLf &
                "            T.ShiftCode AS TKShift_ShiftCode, " & vbCrLf &
                "            T.ShiftName AS TKShift_ShiftName, " & vbCrLf &
                "            T.ShiftNameAlternate AS TKShift_ShiftNameAlternate, " & vbCrLf &
                "            T.Offday1 AS TKShift_Offday1, " & vbCrLf &
                "            T.Offday2 AS TKShift_Offday2, " & vbCrLf &
                "            T.StartTime AS TKShift_StartTime, " & vbCrLf &
                "            T.EndTime AS TKShift_EndTime, " & vbCrLf &
                "            T.ShiftHours AS TKShift_ShiftHours, " & vbCrLf &
                "            T.WorkingHours AS TKShift_WorkingHours, " & vbCrLf &
                "            T.OTRateHours AS TKShift_OTRateHours, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.TKShifts AS T" & vbCrLf &
                "    ) AS T1")
            ' The key, BayanEntities.TKShifts, is paired with a query whose type constructor spans
            ' one long line. Because that line ends with vbCrLf, the -- comment on the line before
            ' it stops before the constructor begins.
            Return result
        End Function

        ''' <summary>
        ''' Builds the BankBranches view with ten arguments. IBAN is the tenth and last, and
        ''' BankPropertyCode, the ninth, is a separate column from the branch's own PropertyCode,
        ''' the second. A row therefore carries two property codes, one for the branch and one for
        ''' its bank.
        ''' </summary>
        Private Function GetView591() As KeyValuePair(Of String, String)
            ' BankCode and BankPropertyCode are read as plain values with no join to Banks. This
            ' query places no constraint on whether the referenced bank exists.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.BankBranches", vbCrLf &
                "    SELECT VALUE -- Constructing BankBranches" & vbCrLf &
                "        [BayanModel.BankBranch](T1.BankBranch_ClusterCode, T1.BankBranch_PropertyCode, T1.BankBranch_BankBranchCode, T1.BankBranch_BankBranchName, T1.BankBranch_BankBranchNameAlternate, T1.BankBranch_BankCode, T1.BankBranch_InterfaceCode, T1.BankBranch_BankAccountNumber, T1.BankBranch_BankPropertyCode, T1.BankBranch_IBAN)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS BankBranch_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS BankBranch_PropertyCode, " & vbCrLf &
                "            T.BankBranchCode AS BankBranch_BankBranchCode, " & vbCrLf &
                "            T.BankBranchName AS BankBranch_BankBranchName, " & vbCrLf &
                "            T.BankBranchNameAlternate AS BankBranch_BankBranchNameAlternate, " & vbCrLf &
                "            T.BankCode AS BankBranch_BankCode, " & vbCrLf &
                "            T.InterfaceCode AS BankBranch_InterfaceCode, " & vbCrLf &
                "            T.BankAccountNumber AS BankBranch_BankAccountNumber, " & vbCrLf &
                "            T.BankPropertyCode AS BankBranch_BankPropertyCode, " & vbCrLf &
                "            T.IBAN AS BankBranch_IBAN, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.BankBranches AS T" & vbCrLf &
                "    ) AS T1")
            ' InterfaceCode appears in this view and also in Banks and ContractTypes. Each view
            ' reads it from its own table, and no view here compares or copies one table's value
            ' into another.
            Return result
        End Function

        ''' <summary>
        ''' Builds the Banks view. BankBranches reads BankCode and BankPropertyCode from the branch
        ''' table, while this view reads BankCode and PropertyCode from Banks. The two queries are
        ''' separate strings, and neither one matches branches to banks.
        ''' </summary>
        Private Function GetView592() As KeyValuePair(Of String, String)
            ' There are six arguments, in the type's property order. InterfaceCode comes last,
            ' after the two name fields.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.Banks", vbCrLf &
                "    SELECT VALUE -- Constructing Banks" & vbCrLf &
                "        [BayanModel.Bank](T1.Bank_ClusterCode, T1.Bank_PropertyCode, T1.Bank_BankCode, T1.Bank_BankName, T1.Bank_BankNameAlternate, T1.Bank_InterfaceCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS Bank_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS Bank_PropertyCode, " & vbCrLf &
                "            T.BankCode AS Bank_BankCode, " & vbCrLf &
                "            T.BankName AS Bank_BankName, " & vbCrLf &
                "            T.BankNameAlternate AS Bank_BankNameAlternate, " & vbCrLf &
                "            T.InterfaceCode AS Bank_InterfaceCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.Banks AS T" & vbCrLf &
                "    ) AS T1")
            ' The pair is keyed BayanEntities.Banks, and its FROM clause reads
            ' BayanModelStoreContainer.Banks. The singular type name BayanModel.Bank is used only
            ' inside the constructor brackets.
            Return result
        End Function

        ''' <summary>
        ''' Builds the ContractTypes view with nine arguments. StartDate and EndDate are sixth and
        ''' seventh and Duration is eighth. A row with dates s and e and duration d keeps all three
        ''' as stored, even when d does not match the gap between s and e.
        ''' </summary>
        Private Function GetView593() As KeyValuePair(Of String, String)
            ' StartDate, EndDate and Duration are read as stored. Duration is not computed from
            ' the two dates here.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.ContractTypes", vbCrLf &
                "    SELECT VALUE -- Constructing ContractTypes" & vbCrLf &
                "        [BayanModel.ContractType](T1.ContractType_ClusterCode, T1.ContractType_PropertyCode, T1.ContractType_ContractCode, T1.ContractType_ContractName, T1.ContractType_ContractNameAlternate, T1.ContractType_StartDate, T1.ContractType_EndDate, T1.ContractType_Duration, T1.ContractType_InterfaceCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS ContractType_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS ContractType_PropertyCode, " & vbCrLf &
                "            T.ContractCode AS ContractType_ContractCode, " & vbCrLf &
                "            T.ContractName AS ContractType_ContractName, " & vbCrLf &
                "            T.ContractNameAlternate AS ContractType_ContractNameAlternate, " & vbCrLf &
                "            T.StartDate AS ContractType_StartDate, " & vbCrLf &
                "            T.EndDate AS ContractType_EndDate, " & vbCrLf &
                "            T.Duration AS ContractType_Duration, " & vbCrLf &
                "            T.InterfaceCode AS ContractType_InterfaceCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.ContractTypes AS T" & vbCrLf &
                "    ) AS T1")
            ' InterfaceCode is the ninth and last argument, after the date and duration fields.
            ' Its alias ContractType_InterfaceCode has to keep that last position in the
            ' constructor to match the type's property order.
            Return result
        End Function

        ''' <summary>
        ''' Builds the Funds view with eleven arguments. DeductionCode is tenth, between FundMonths
        ''' and FundMinimumDays, so the constructor does not keep the numeric fields together.
        ''' Moving it to sit beside the other codes would shift FundMinimumDays into the wrong
        ''' property.
        ''' </summary>
        Private Function GetView594() As KeyValuePair(Of String, String)
            ' PercentOfBasic, EmployeeShare, EmployerShare, FundMonths and FundMinimumDays pass
            ' straight through. The view does no arithmetic on them, and null or zero values reach
            ' the entity unchanged.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.Funds", vbCrLf &
                "    SELECT VALUE -- Constructing Funds" & vbCrLf &
                "        [BayanModel.Fund](T1.Fund_ClusterCode, T1.Fund_PropertyCode, T1.Fund_FundCode, T1.Fund_FundName, T1.Fund_FundNameAlternate, T1.Fund_PercentOfBasic, T1.Fund_EmployeeShare, T1.Fund_EmployerShare, T1.Fund_FundMonths, T1.Fund_DeductionCode, T1.Fund_FundMinimumDays)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS Fund_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS Fund_PropertyCode, " & vbCrLf &
                "            T.FundCode AS Fund_FundCode, " & vbCrLf &
                "            T.FundName AS Fund_FundName, " & vbCrLf &
                "            T.FundNameAlternate AS Fund_FundNameAlternate, " & vbCrLf &
                "            T.PercentOfBasic AS Fund_PercentOfBasic, " & vbCrLf &
                "            T.EmployeeShare AS Fund_EmployeeShare, " & vbCrLf &
                "            T.EmployerShare AS Fund_EmployerShare, " & vbCrLf &
                "            T.FundMonths AS Fund_FundMonths, " & vbCrLf &
                "            T.DeductionCode AS Fund_DeductionCode, " & vbCrLf &
                "            T.FundMinimumDays AS Fund_FundMinimumDays, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.Funds AS T" & vbCrLf &
                "    ) AS T1")
            ' A row with EmployeeShare e and EmployerShare r gives a Fund holding e and r exactly.
            ' The view does not check them against PercentOfBasic or against each other, for
            ' example that they sum to a particular total.
            Return result
        End Function

        ''' <summary>
        ''' Builds the Degrees view with five arguments. IntefaceCode is the fifth, after the two
        ''' name fields, and the other four columns follow the same pattern of code, name and
        ''' alternate name used by most lookup views here.
        ''' </summary>
        Private Function GetView595() As KeyValuePair(Of String, String)
            ' IntefaceCode must be spelled identically in the store column, the alias and the
            ' constructor argument. Changing the spelling in only one of those three places breaks
            ' the view.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.Degrees", vbCrLf &
                "    SELECT VALUE -- Constructing Degrees" & vbCrLf &
                "        [BayanModel.Degree](T1.Degree_ClusterCode, T1.Degree_DegreeCode, T1.Degree_DegreeName, T1.Degree_DegreeNameAlternate, T1.Degree_IntefaceCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS Degree_ClusterCode, " & vbCrLf &
                "            T.DegreeCode AS Degree_DegreeCode, " & vbCrLf &
                "            T.DegreeName AS Degree_DegreeName, " & vbCrLf &
                "            T.DegreeNameAlternate AS Degree_DegreeNameAlternate, " & vbCrLf &
                "            T.IntefaceCode AS Degree_IntefaceCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.Degrees AS T" & vbCrLf &
                "    ) AS T1")
            ' The query reads BayanModelStoreContainer.Degrees. EmployeeDegrees holds a DegreeCode
            ' column of its own, and no join here links the two tables.
            Return result
        End Function

        ''' <summary>
        ''' Builds the DependantTypes view with six arguments. The two raw codes are fifth and
        ''' sixth, GenderCode before DependantRelationCode, after ClusterCode, DependantTypeCode and
        ''' the two names.
        ''' </summary>
        Private Function GetView596() As KeyValuePair(Of String, String)
            ' GenderCode and DependantRelationCode are carried as raw codes. No join resolves them
            ' here.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.DependantTypes", vbCrLf &
                "    SELECT VALUE -- Constructing DependantTypes" & vbCrLf &
                "        [BayanModel.DependantType](T1.DependantType_ClusterCode, T1.DependantType_DependantTypeCode, T1.DependantType_DependantTypeName, T1.DependantType_DependantTypeNameAlternate, T1.DependantType_GenderCode, T1.DependantType_DependantRelationCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS DependantType_ClusterCode, " & vbCrLf &
                "            T.DependantTypeCode AS DependantType_DependantTypeCode, " & vbCrLf &
                "            T.DependantTypeName AS DependantType_DependantTypeName, " & vbCrLf &
                "            T.DependantTypeNameAlternate AS DependantType_DependantTypeNameAlternate, " & vbCrLf &
                "            T.GenderCode AS DependantType_GenderCode, " & vbCrLf &
                "            T.DependantRelationCode AS DependantType_DependantRelationCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.DependantTypes AS T" & vbCrLf &
                "    ) AS T1")
            ' Each dependant type row gives exactly one entity. Two rows that differ only in
            ' GenderCode become two separate entities, because nothing here deduplicates or groups
            ' them.
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeDegrees view with ten arguments. A row identifies the employee by
        ''' PropertyCode and EmployeeNumber, then gives DegreeYear, CountryCode, DegreeCode,
        ''' Specialty and Institute, with the document fields last.
        ''' </summary>
        Private Function GetView597() As KeyValuePair(Of String, String)
            ' DegreeDocument and DegreeDocumentType are read as two independent columns. The view
            ' does not check that a type is present when a document is present.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.EmployeeDegrees", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeDegrees" & vbCrLf &
                "        [BayanModel.EmployeeDegree](T1.EmployeeDegree_ClusterCode, T1.EmployeeDegree_PropertyCode, T1.EmployeeDegree_EmployeeNumber, T1.EmployeeDegree_DegreeYear, T1.EmployeeDegree_CountryCode, T1.EmployeeDegree_DegreeCode, T1.EmployeeDegree_Specialty, T1.EmployeeDegree_Institute, T1.EmployeeDegree_DegreeDocument, T1.EmployeeDegree_DegreeDocumentType)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeDegree_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS EmployeeDegree_PropertyCode, " & vbCrLf &
                "            T.EmployeeNumber AS EmployeeDegree_EmployeeNumber, " & vbCrLf &
                "            T.DegreeYear AS EmployeeDegree_DegreeYear, " & vbCrLf &
                "            T.CountryCode AS EmployeeDegree_CountryCode, " & vbCrLf &
                "            T.DegreeCode AS EmployeeDegree_DegreeCode, " & vbCrLf &
                "            T.Specialty AS EmployeeDegree_Specialty, " & vbCrLf &
                "            T.Institute AS EmployeeDegree_Institute, " & vbCrLf &
                "            T.DegreeDocument AS EmployeeDegree_DegreeDocument, " & vbCrLf &
                "            T.DegreeDocumentType AS EmployeeDegree_DegreeDocumentType, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeDegrees AS T" & vbCrLf &
                "    ) AS T1")
            ' DegreeDocument is passed through whatever its stored type, and the view applies no
            ' conversion or size limit to it. Large stored values reach the entity as the store
            ' returns them.
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementEmployeeTypes view with six arguments in a shared movement
        ''' layout: ClusterCode, MovementID, StartDate and PropertyCode, then OldEmployeeTypeCode
        ''' and NewEmployeeTypeCode. A row where old and new are equal still becomes an entity.
        ''' </summary>
        Private Function GetView598() As KeyValuePair(Of String, String)
            ' The Old and New employee type codes are copied straight through. The view neither
            ' compares them nor requires them to differ.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.EmployeeMovementEmployeeTypes", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovementEmployeeTypes" & vbCrLf &
                "        [BayanModel.EmployeeMovementEmployeeType](T1.EmployeeMovementEmployeeType_ClusterCode, T1.EmployeeMovementEmployeeType_MovementID, T1.EmployeeMovementEmployeeType_StartDate, T1.EmployeeMovementEmployeeType_PropertyCode, T1.EmployeeMovementEmployeeType_OldEmployeeTypeCode, T1.EmployeeMovementEmployeeType_NewEmployeeTypeCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovementEmployeeType_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovementEmployeeType_MovementID, " & vbCrLf &
                "            T.StartDate AS EmployeeMovementEmployeeType_StartDate, " & vbCrLf &
                "            T.PropertyCode AS EmployeeMovementEmployeeType_PropertyCode, " & vbCrLf &
                "            T.OldEmployeeTypeCode AS EmployeeMovementEmployeeType_OldEmployeeTypeCode, " & vbCrLf &
                "            T.NewEmployeeTypeCode AS EmployeeMovementEmployeeType_NewEmployeeTypeCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovementEmployeeTypes AS T" & vbCrLf &
                "    ) AS T1")
            ' StartDate is third in this constructor, before PropertyCode. That differs from views
            ' such as Overtimes, where PropertyCode comes second, so arguments cannot be copied
            ' from one view to the other without reordering.
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementGrades view. After the four shared movement columns come the
        ''' Old and New pairs for grade code and SC points, then the four overtime fields. The
        ''' result is twelve aliases from the inner SELECT, thirteen columns with _from0.
        ''' </summary>
        Private Function GetView599() As KeyValuePair(Of String, String)
            ' The constructor takes twelve arguments, and the inner SELECT must supply one
            ' matching alias for each. The Old and New overtime values alternate (eligibility,
            ' then compensation method) instead of listing all Old values first. That alternation
            ' must stay as it is because it follows the type's property order.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.EmployeeMovementGrades", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovementGrades" & vbCrLf &
                "        [BayanModel.EmployeeMovementGrade](T1.EmployeeMovementGrade_ClusterCode, T1.EmployeeMovementGrade_MovementID, T1.EmployeeMovementGrade_StartDate, T1.EmployeeMovementGrade_PropertyCode, T1.EmployeeMovementGrade_OldGradeCode, T1.EmployeeMovementGrade_NewGradeCode, T1.EmployeeMovementGrade_OldSCPoints, T1.EmployeeMovementGrade_NewSCPoints, T1.EmployeeMovementGrade_OldEligibleForOvertime, T1.EmployeeMovementGrade_OldOvertimeCompensationMethodID, T1.EmployeeMovementGrade_NewEligibleForOvertime, T1.EmployeeMovementGrade_NewOvertimeCompensationMethodID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovementGrade_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovementGrade_MovementID, " & vbCrLf &
                "            T.StartDate AS EmployeeMovementGrade_StartDate, " & vbCrLf &
                "            T.PropertyCode AS EmployeeMovementGrade_PropertyCode, " & vbCrLf &
                "            T.OldGradeCode AS EmployeeMovementGrade_OldGradeCode, " & vbCrLf &
                "            T.NewGradeCode AS EmployeeMovementGrade_NewGradeCode, " & vbCrLf &
                "            T.OldSCPoints AS EmployeeMovementGrade_OldSCPoints, " & vbCrLf &
                "            T.NewSCPoints AS EmployeeMovementGrade_NewSCPoints, " & vbCrLf &
                "            T.OldEligibleForOvertime AS EmployeeMovementGrade_OldEligibleForOvertime, " & vbCrLf &
                "            T.OldOvertimeCompensationMethodID AS EmployeeMovementGrade_OldOvertimeCompensationMethodID, " & vbCrLf &
                "            T.NewEligibleForOvertime AS EmployeeMovementGrade_NewEligibleForOvertime, " & vbCrLf &
                "            T.NewOvertimeCompensationMethodID AS EmployeeMovementGrade_NewOvertimeCompensationMethodID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovementGrades AS T" & vbCrLf &
                "    ) AS T1")
            ' Because the Old and New overtime fields alternate, the ninth to twelfth arguments
            ' are OldEligibleForOvertime, OldOvertimeCompensationMethodID, NewEligibleForOvertime
            ' and NewOvertimeCompensationMethodID. Swapping the tenth and eleventh would put an
            ' eligibility value into a method ID property.
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementOccupations view with six arguments. A row (c, m, d, p, o, n)
        ''' becomes EmployeeMovementOccupation(c, m, d, p, o, n), where o and n are the old and new
        ''' occupation codes.
        ''' </summary>
        Private Function GetView600() As KeyValuePair(Of String, String)
            ' The layout matches the other movement views: ClusterCode, MovementID, StartDate and
            ' PropertyCode, then the Old and New occupation codes. Each value is passed through
            ' without a check.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.EmployeeMovementOccupations", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovementOccupations" & vbCrLf &
                "        [BayanModel.EmployeeMovementOccupation](T1.EmployeeMovementOccupation_ClusterCode, T1.EmployeeMovementOccupation_MovementID, T1.EmployeeMovementOccupation_StartDate, T1.EmployeeMovementOccupation_PropertyCode, T1.EmployeeMovementOccupation_OldOccupationCode, T1.EmployeeMovementOccupation_NewOccupationCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovementOccupation_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovementOccupation_MovementID, " & vbCrLf &
                "            T.StartDate AS EmployeeMovementOccupation_StartDate, " & vbCrLf &
                "            T.PropertyCode AS EmployeeMovementOccupation_PropertyCode, " & vbCrLf &
                "            T.OldOccupationCode AS EmployeeMovementOccupation_OldOccupationCode, " & vbCrLf &
                "            T.NewOccupationCode AS EmployeeMovementOccupation_NewOccupationCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovementOccupations AS T" & vbCrLf &
                "    ) AS T1")
            ' The query reads only EmployeeMovementOccupations. A movement with rows in both this
            ' table and EmployeeMovementGrades appears once in each set, and the views do not
            ' combine them.
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementUnits view, the last of the four old-and-new movement views
        ''' here, with six arguments. OldUnitID and NewUnitID are IDs rather than codes, but they
        ''' follow the same fifth and sixth positions as the others.
        ''' </summary>
        Private Function GetView601() As KeyValuePair(Of String, String)
            ' OldUnitID and NewUnitID are read as stored. No join checks them against a unit
            ' table.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.EmployeeMovementUnits", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovementUnits" & vbCrLf &
                "        [BayanModel.EmployeeMovementUnit](T1.EmployeeMovementUnit_ClusterCode, T1.EmployeeMovementUnit_MovementID, T1.EmployeeMovementUnit_StartDate, T1.EmployeeMovementUnit_PropertyCode, T1.EmployeeMovementUnit_OldUnitID, T1.EmployeeMovementUnit_NewUnitID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovementUnit_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovementUnit_MovementID, " & vbCrLf &
                "            T.StartDate AS EmployeeMovementUnit_StartDate, " & vbCrLf &
                "            T.PropertyCode AS EmployeeMovementUnit_PropertyCode, " & vbCrLf &
                "            T.OldUnitID AS EmployeeMovementUnit_OldUnitID, " & vbCrLf &
                "            T.NewUnitID AS EmployeeMovementUnit_NewUnitID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovementUnits AS T" & vbCrLf &
                "    ) AS T1")
            ' Each row of EmployeeMovementUnits yields one entity, and rows are not filtered on
            ' StartDate. Past and future movements therefore both appear in the set.
            Return result
        End Function

        ''' <summary>
        ''' Builds the Overtimes view, the widest here, with nineteen arguments and twenty inner
        ''' columns counting _from0. OTRate, PayRate, OTHours, OTDays and OTAmount are all read as
        ''' stored, and OTAmount is not computed from hours and rates in this query.
        ''' </summary>
        Private Function GetView602() As KeyValuePair(Of String, String)
            ' The entity set is Overtimes, but the FROM clause reads the store table Overtime,
            ' singular. This string is where the two names are paired, so renaming either one
            ' means changing this text along with the mapping. CompansationMethodID is spelled as
            ' the column and property are, and the alias and the argument must keep that same
            ' spelling.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.Overtimes", vbCrLf &
                "    SELECT VALUE -- Constructing Overtimes" & vbCrLf &
                "        [BayanModel.Overtime](T1.Overtime_ClusterCode, T1.Overtime_PropertyCode, T1.Overtime_EmployeeNumber, T1.Overtime_OTDate, T1.Overtime_DocumentNumber, T1.Overtime_PayMonth, T1.Overtime_OTTypeCode, T1.Overtime_OTRate, T1.Overtime_PayRate, T1.Overtime_OTHours, T1.Overtime_OTDays, T1.Overtime_OTAmount, T1.Overtime_Accrued, T1.Overtime_CompansationMethodID, T1.Overtime_AddedByTK, T1.Overtime_TKPostingID, T1.Overtime_Posted, T1.Overtime_OTSalary, T1.Overtime_Fixed)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS Overtime_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS Overtime_PropertyCode, " & vbCrLf &
                "            T.EmployeeNumber AS Overtime_EmployeeNumber, " & vbCrLf &
                "            T.OTDate AS Overtime_OTDate, " & vbCrLf &
                "            T.DocumentNumber AS Overtime_DocumentNumber, " & vbCrLf &
                "            T.PayMonth AS Overtime_PayMonth, " & vbCrLf &
                "            T.OTTypeCode AS Overtime_OTTypeCode, " & vbCrLf &
                "            T.OTRate AS Overtime_OTRate, " & vbCrLf &
                "            T.PayRate AS Overtime_PayRate, " & vbCrLf &
                "            T.OTHours AS Overtime_OTHours, " & vbCrLf &
                "            T.OTDays AS Overtime_OTDays, " & vbCrLf &
                "            T.OTAmount AS Overtime_OTAmount, " & vbCrLf &
                "            T.Accrued AS Overtime_Accrued, " & vbCrLf &
                "            T.CompansationMethodID AS Overtime_CompansationMethodID, " & vbCrLf &
                "            T.AddedByTK AS Overtime_AddedByTK, " & vbCrLf &
                "            T.TKPostingID AS Overtime_TKPostingID, " & vbCrLf &
                "            T.Posted AS Overtime_Posted, " & vbCrLf &
                "            T.OTSalary AS Overtime_OTSalary, " & vbCrLf &
                "            T.Fixed AS Overtime_Fixed, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.Overtime AS T" & vbCrLf &
                "    ) AS T1")
            ' This pair is keyed BayanEntities.Overtimes, but its FROM clause reads
            ' BayanModelStoreContainer.Overtime. Searching the text for the plural table name will
            ' not find the query that defines this set.
            Return result
        End Function

        ''' <summary>
        ''' Builds the MonthlyPayrollSSShareDetails view with eight arguments. A row is located by
        ''' ClusterCode, PropertyCode, PayMonth, ForMonth, EmployeeNumber and ShareTypeCode, then
        ''' carries EmployeeShareAmount and EmployerShareAmount as the last two arguments.
        ''' </summary>
        Private Function GetView603() As KeyValuePair(Of String, String)
            ' PayMonth and ForMonth are separate columns. Nothing in this query relates one to the
            ' other or requires them to be equal.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.MonthlyPayrollSSShareDetails", vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyPayrollSSShareDetails" & vbCrLf &
                "        [BayanModel.MonthlyPayrollSSShareDetail](T1.MonthlyPayrollSSShareDetail_ClusterCode, T1.MonthlyPayrollSSShareDetail_PropertyCode, T1.MonthlyPayrollSSShareDetail_PayMonth, T1.MonthlyPayrollSSShareDetail_ForMonth, T1.MonthlyPayrollSSShareDetail_EmployeeNumber, T1.MonthlyPayrollSSShareDetail_ShareTypeCode, T1.MonthlyPayrollSSShareDetail_EmployeeShareAmount, T1.MonthlyPayrollSSShareDetail_EmployerShareAmount)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyPayrollSSShareDetail_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyPayrollSSShareDetail_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyPayrollSSShareDetail_PayMonth, " & vbCrLf &
                "            T.ForMonth AS MonthlyPayrollSSShareDetail_ForMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyPayrollSSShareDetail_EmployeeNumber, " & vbCrLf &
                "            T.ShareTypeCode AS MonthlyPayrollSSShareDetail_ShareTypeCode, " & vbCrLf &
                "            T.EmployeeShareAmount AS MonthlyPayrollSSShareDetail_EmployeeShareAmount, " & vbCrLf &
                "            T.EmployerShareAmount AS MonthlyPayrollSSShareDetail_EmployerShareAmount, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.MonthlyPayrollSSShareDetails AS T" & vbCrLf &
                "    ) AS T1")
            ' Both share amounts pass through without arithmetic. A row with employee share 0 and
            ' employer share 0 still becomes an entity, since the view has no filter on amounts.
            Return result
        End Function
    End Class
End Namespace
