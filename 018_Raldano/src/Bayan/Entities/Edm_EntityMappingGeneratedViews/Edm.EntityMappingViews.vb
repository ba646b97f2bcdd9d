' Supplies Entity Framework mapping views for a group of entity sets, so each conceptual entity
' set can be read from its store table through a ready-made query instead of one derived from the
' mapping at run time. Each private GetView method returns a pair whose key is the
' container-qualified entity set name and whose value is an Entity SQL query. The query selects
' every column of one store table, renames each column with the entity type as prefix, and passes
' the renamed columns by position into that entity type's constructor. The methods share no state
' and need no call order; each call builds and returns a new pair. Two of them assemble the text
' in a StringBuilder while the rest return one concatenated literal, and both forms yield the same
' shape of query.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
    Inherits System.Data.Mapping.EntityViewContainer

    ''' <summary>
    ''' Builds the view for the VacationTypes entity set, the widest in this group: the constructor
    ''' takes 35 arguments and the inner query selects 36 columns, the extra one being the constant
    ''' _from0 flag.
    ''' </summary>
    Private Function GetView415() As KeyValuePair(Of String, String)
        ' The number passed here is only the builder's starting capacity. If the appended text is
        ' shorter, ToString still returns just the appended characters. If it is longer, the
        ' builder grows, so a wrong figure costs an extra reallocation but never truncates the
        ' query.
        Dim builder As New System.Text.StringBuilder(3653)
        ' Inner query: reads BayanModelStoreContainer.VacationTypes with alias T and renames each
        ' column, for example T.Paid becomes VacationType_Paid. Outer query: SELECT VALUE passes
        ' those names into the [BayanModel.VacationType] constructor and yields entity instances
        ' rather than rows. An Entity SQL type constructor binds its arguments by position, so the
        ' argument order has to follow the entity type's property order. Adding a property
        ' therefore means adding both an alias below and an argument above, at the matching
        ' position.
        builder.Append(vbCrLf &
            "    SELECT VALUE -- Constructing VacationTypes" & vbCrLf &
            "        [BayanModel.VacationType](T1.VacationType_ClusterCode, T1.VacationType_PropertyCode, T1.VacationType_VacationTypeCode, T1.VacationType_VacationTypeName, T1.VacationType_VacationTypeNameAlternate, T1.VacationType_PaymentAllowanceCode, T1.VacationType_VacationSymbol, T1.VacationType_Paid, T1.VacationType_IsLeave, T1.VacationType_LeaveName, T1.VacationType_LeaveNameAlternate, T1.VacationType_DeductFromTKHours, T1.VacationType_DefaultAnnualDays, T1.VacationType_AutoCredit, T1.VacationType_MonthlyAutoCredit, T1.VacationType_Accrued, T1.VacationType_MaximumAccrualYears, T1.VacationType_TKFunctionKey, T1.VacationType_AffectsDueSalary, T1.VacationType_PartialCredit, T1.VacationType_DeductionCode, T1.VacationType_MaxMonthlyLeaveHours, T1.VacationType_CreditFactor, T1.VacationType_CheckAgainstVacationBalance, T1.VacationType_RequiresBOMapping, T1.VacationType_UseInAttendanceSheet, T1.VacationType_PaidVacationFactor, T1.VacationType_MaximumOverdraft, T1.VacationType_VacationDaysBasedonWorkingDays, T1.VacationType_Used, T1.VacationType_AffectsBenefits, T1.VacationType_UsedInWFRequests, T1.VacationType_GenderCode, T1.VacationType_CostModeCode, T1.VacationType_ScouterLeaveTypeID)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS VacationType_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS VacationType_PropertyCode, " & vbCrLf &
            "            T.VacationTypeCode AS VacationType_VacationTypeCode, " & vbCrLf &
            "            T.VacationTypeName AS VacationType_VacationTypeName, " & vbCrLf &
            "            T.VacationTypeNameAlternate AS VacationType_VacationTypeNameAlternate, " & vbCrLf &
            "            T.PaymentAllowanceCode AS VacationType_PaymentAllowanceCode, " & vbCrLf &
            "            T.VacationSymbol AS VacationType_VacationSymbol, " & vbCrLf &
            "            T.Paid AS VacationType_Paid, " & vbCrLf &
            "            T.IsLeave AS VacationType_IsLeave, " & vbCrLf &
            "            T.LeaveName AS VacationType_LeaveName, " & vbCrLf &
            "            T.LeaveNameAlternate AS VacationType_LeaveNameAlternate, " & vbCrLf &
            "            T.DeductFromTKHours AS VacationType_DeductFromTKHours, " & vbCrLf &
            "            T.DefaultAnnualDays AS VacationType_DefaultAnnualDays, " & vbCrLf &
            "            T.AutoCredit AS VacationType_AutoCredit, " & vbCrLf &
            "            T.MonthlyAutoCredit AS VacationType_MonthlyAutoCredit, " & vbCrLf &
            "            T.Accrued AS VacationType_Accrued, " & vbCrLf &
            "            T.MaximumAccrualYears AS VacationType_MaximumAccrualYears, " & vbCrLf &
            "            T.TKFunctionKey AS VacationType_TKFunctionKey, " & vbCrLf &
            "            T.AffectsDueSalary AS VacationType_AffectsDueSalary, " & vbCrLf &
            "            T.PartialCredit AS VacationType_PartialCredit, " & vbCrLf &
            "            T.DeductionCode AS VacationType_DeductionCode, " & vbCrLf &
            "            T.MaxMonthlyLeaveHours AS VacationType_MaxMonthlyLeaveHours, " & vbCrLf &
            "            T.CreditFactor AS VacationType_CreditFactor, " & vbCrLf &
            "            T.CheckAgainstVacationBalance AS VacationType_CheckAgainstVacationBalance, " & vbCrLf &
            "            T.RequiresBOMapping AS VacationType_RequiresBOMapping, " & vbCrLf &
            "            T.UseInAttendanceSheet AS VacationType_UseInAttendanceSheet, " & vbCrLf &
            "            T.PaidVacationFactor AS VacationType_PaidVacationFactor, " & vbCrLf &
            "            T.MaximumOverdraft AS VacationType_MaximumOverdraft, " & vbCrLf &
            "            T.VacationDaysBasedonWorkingDays AS VacationType_VacationDaysBasedonWorkingDays, " & vbCrLf &
            "            T.Used AS VacationType_Used, " & vbCrLf &
            "            T.AffectsBenefits AS VacationType_AffectsBenefits, " & vbCrLf &
            "            T.UsedInWFRequests AS VacationType_UsedInWFRequests, " & vbCrLf &
            "            T.GenderCode AS VacationType_GenderCode, " & vbCrLf &
            "            T.CostModeCode AS VacationType_CostModeCode, " & vbCrLf &
            "            T.ScouterLeaveTypeID AS VacationType_ScouterLeaveTypeID, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.VacationTypes AS T" & vbCrLf &
            "    ) AS T1")

        ' The key joins the container name BayanEntities and the entity set name with a dot. A key
        ' that does not match the entity set's name would attach this query to a different set, or
        ' to none.
        Return New KeyValuePair(Of String, String)("BayanEntities.VacationTypes", builder.ToString())
    End Function

    ''' <summary>
    ''' Builds the WarningReasons view from seven store columns. None of the views in this class has
    ''' a WHERE clause, so every store row becomes exactly one entity, and an empty table yields an
    ''' empty entity set rather than an error.
    ''' </summary>
    Private Function GetView416() As KeyValuePair(Of String, String)

        ' The value is built only from string constants joined with &, so it is identical on every
        ' call and needs no builder. The leading vbCrLf and the indentation are just whitespace
        ' inside the Entity SQL text. The "-- Constructing" fragment is an Entity SQL line comment
        ' that runs to the next vbCrLf, so removing that vbCrLf would turn the following line into
        ' comment text.
        Return New KeyValuePair(Of String, String)("BayanEntities.WarningReasons", vbCrLf &
            "    SELECT VALUE -- Constructing WarningReasons" & vbCrLf &
            "        [BayanModel.WarningReason](T1.WarningReason_ClusterCode, T1.WarningReason_PropertyCode, T1.WarningReason_WarningReasonCode, T1.WarningReason_WarningReasonName, T1.WarningReason_WarningReasonNameAlternate, T1.WarningReason_ReasonDescription, T1.WarningReason_ReasonDescriptionAlternate)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS WarningReason_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS WarningReason_PropertyCode, " & vbCrLf &
            "            T.WarningReasonCode AS WarningReason_WarningReasonCode, " & vbCrLf &
            "            T.WarningReasonName AS WarningReason_WarningReasonName, " & vbCrLf &
            "            T.WarningReasonNameAlternate AS WarningReason_WarningReasonNameAlternate, " & vbCrLf &
            "            T.ReasonDescription AS WarningReason_ReasonDescription, " & vbCrLf &
            "            T.ReasonDescriptionAlternate AS WarningReason_ReasonDescriptionAlternate, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.WarningReasons AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the WarningTypes view. Traced through: a store row with five columns becomes the five
    ''' aliases WarningType_ClusterCode to WarningType_WarningTypeNameAlternate. These are passed in
    ''' that order to [BayanModel.WarningType], while the sixth selected column, _from0, is not
    ''' passed to the constructor.
    ''' </summary>
    Private Function GetView417() As KeyValuePair(Of String, String)

        ' True AS _from0 is a constant column added to the inner projection. The outer constructor
        ' never reads it, so it has no effect on the values of the entities produced.
        Return New KeyValuePair(Of String, String)("BayanEntities.WarningTypes", vbCrLf &
            "    SELECT VALUE -- Constructing WarningTypes" & vbCrLf &
            "        [BayanModel.WarningType](T1.WarningType_ClusterCode, T1.WarningType_PropertyCode, T1.WarningType_WarningTypeCode, T1.WarningType_WarningTypeName, T1.WarningType_WarningTypeNameAlternate)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS WarningType_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS WarningType_PropertyCode, " & vbCrLf &
            "            T.WarningTypeCode AS WarningType_WarningTypeCode, " & vbCrLf &
            "            T.WarningTypeName AS WarningType_WarningTypeName, " & vbCrLf &
            "            T.WarningTypeNameAlternate AS WarningType_WarningTypeNameAlternate, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.WarningTypes AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the WFRequests view: 13 store columns map one to one onto 13 constructor arguments,
    ''' in the same order in both lists.
    ''' </summary>
    Private Function GetView418() As KeyValuePair(Of String, String)

        ' The store column names and the entity property names are identical here, apart from the
        ' WFRequest_ prefix added by the inner aliases. A renamed column in the store table has to
        ' be changed only in the inner SELECT, on the T. side, while the alias and the constructor
        ' argument stay as they are.
        Return New KeyValuePair(Of String, String)("BayanEntities.WFRequests", vbCrLf &
            "    SELECT VALUE -- Constructing WFRequests" & vbCrLf &
            "        [BayanModel.WFRequest](T1.WFRequest_ClusterCode, T1.WFRequest_PropertyCode, T1.WFRequest_RequestID, T1.WFRequest_RequestTypeID, T1.WFRequest_RequestedByNumber, T1.WFRequest_RequestDate, T1.WFRequest_RequestStateCode, T1.WFRequest_RequestDetails, T1.WFRequest_EmployeeNumber, T1.WFRequest_StateChangedByPropertyCode, T1.WFRequest_StateChangedByEmployeeNumber, T1.WFRequest_RequestApprovalDeadline, T1.WFRequest_WithdrawRequested)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS WFRequest_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS WFRequest_PropertyCode, " & vbCrLf &
            "            T.RequestID AS WFRequest_RequestID, " & vbCrLf &
            "            T.RequestTypeID AS WFRequest_RequestTypeID, " & vbCrLf &
            "            T.RequestedByNumber AS WFRequest_RequestedByNumber, " & vbCrLf &
            "            T.RequestDate AS WFRequest_RequestDate, " & vbCrLf &
            "            T.RequestStateCode AS WFRequest_RequestStateCode, " & vbCrLf &
            "            T.RequestDetails AS WFRequest_RequestDetails, " & vbCrLf &
            "            T.EmployeeNumber AS WFRequest_EmployeeNumber, " & vbCrLf &
            "            T.StateChangedByPropertyCode AS WFRequest_StateChangedByPropertyCode, " & vbCrLf &
            "            T.StateChangedByEmployeeNumber AS WFRequest_StateChangedByEmployeeNumber, " & vbCrLf &
            "            T.RequestApprovalDeadline AS WFRequest_RequestApprovalDeadline, " & vbCrLf &
            "            T.WithdrawRequested AS WFRequest_WithdrawRequested, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.WFRequests AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the WFRequestSignatureCandidates view from six store columns, with no computation on
    ''' any value.
    ''' </summary>
    Private Function GetView419() As KeyValuePair(Of String, String)

        ' The store table read in FROM has the same name as the entity set in the key. The only
        ' link between the two is these two strings, so renaming the table means editing the FROM
        ' clause here.
        Return New KeyValuePair(Of String, String)("BayanEntities.WFRequestSignatureCandidates", vbCrLf &
            "    SELECT VALUE -- Constructing WFRequestSignatureCandidates" & vbCrLf &
            "        [BayanModel.WFRequestSignatureCandidate](T1.WFRequestSignatureCandidate_ClusterCode, T1.WFRequestSignatureCandidate_PropertyCode, T1.WFRequestSignatureCandidate_RequestID, T1.WFRequestSignatureCandidate_SignatureNumber, T1.WFRequestSignatureCandidate_SigneePropertyCode, T1.WFRequestSignatureCandidate_SigneeNumber)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS WFRequestSignatureCandidate_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS WFRequestSignatureCandidate_PropertyCode, " & vbCrLf &
            "            T.RequestID AS WFRequestSignatureCandidate_RequestID, " & vbCrLf &
            "            T.SignatureNumber AS WFRequestSignatureCandidate_SignatureNumber, " & vbCrLf &
            "            T.SigneePropertyCode AS WFRequestSignatureCandidate_SigneePropertyCode, " & vbCrLf &
            "            T.SigneeNumber AS WFRequestSignatureCandidate_SigneeNumber, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.WFRequestSignatureCandidates AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the WFRequestSignatures view: 13 arguments, from WFRequestSignature_ClusterCode
    ''' through WFRequestSignature_SignatureDeadline.
    ''' </summary>
    Private Function GetView420() As KeyValuePair(Of String, String)

        ' The constructor list and the inner SELECT name the columns in the same sequence:
        ' SignedByPropertyCode sits ninth, after Comments, in both. Moving a column in one list
        ' but not the other would feed a value into the wrong property, or fail if the types
        ' differ.
        Return New KeyValuePair(Of String, String)("BayanEntities.WFRequestSignatures", vbCrLf &
            "    SELECT VALUE -- Constructing WFRequestSignatures" & vbCrLf &
            "        [BayanModel.WFRequestSignature](T1.WFRequestSignature_ClusterCode, T1.WFRequestSignature_PropertyCode, T1.WFRequestSignature_RequestID, T1.WFRequestSignature_SignatureNumber, T1.WFRequestSignature_SignedByNumber, T1.WFRequestSignature_SignedOn, T1.WFRequestSignature_NotificationEmails, T1.WFRequestSignature_Comments, T1.WFRequestSignature_SignedByPropertyCode, T1.WFRequestSignature_SignatureOrder, T1.WFRequestSignature_BatchNumber, T1.WFRequestSignature_BatchOrder, T1.WFRequestSignature_SignatureDeadline)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS WFRequestSignature_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS WFRequestSignature_PropertyCode, " & vbCrLf &
            "            T.RequestID AS WFRequestSignature_RequestID, " & vbCrLf &
            "            T.SignatureNumber AS WFRequestSignature_SignatureNumber, " & vbCrLf &
            "            T.SignedByNumber AS WFRequestSignature_SignedByNumber, " & vbCrLf &
            "            T.SignedOn AS WFRequestSignature_SignedOn, " & vbCrLf &
            "            T.NotificationEmails AS WFRequestSignature_NotificationEmails, " & vbCrLf &
            "            T.Comments AS WFRequestSignature_Comments, " & vbCrLf &
            "            T.SignedByPropertyCode AS WFRequestSignature_SignedByPropertyCode, " & vbCrLf &
            "            T.SignatureOrder AS WFRequestSignature_SignatureOrder, " & vbCrLf &
            "            T.BatchNumber AS WFRequestSignature_BatchNumber, " & vbCrLf &
            "            T.BatchOrder AS WFRequestSignature_BatchOrder, " & vbCrLf &
            "            T.SignatureDeadline AS WFRequestSignature_SignatureDeadline, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.WFRequestSignatures AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the WFRequestTypeRules view. It passes 14 columns through unchanged, including the
    ''' four CollectionID columns that close the argument list.
    ''' </summary>
    Private Function GetView421() As KeyValuePair(Of String, String)

        ' Because the inner query projects every column and the outer query only reorders nothing
        ' and filters nothing, the entity values are exactly the stored values. Any defaulting or
        ' conversion of these columns would have to happen outside this query.
        Return New KeyValuePair(Of String, String)("BayanEntities.WFRequestTypeRules", vbCrLf &
            "    SELECT VALUE -- Constructing WFRequestTypeRules" & vbCrLf &
            "        [BayanModel.WFRequestTypeRule](T1.WFRequestTypeRule_ClusterCode, T1.WFRequestTypeRule_PropertyCode, T1.WFRequestTypeRule_RequestTypeID, T1.WFRequestTypeRule_RuleNumber, T1.WFRequestTypeRule_OccupationCode, T1.WFRequestTypeRule_EmployeeTypeCode, T1.WFRequestTypeRule_GradeCode, T1.WFRequestTypeRule_VacationTypeCode, T1.WFRequestTypeRule_RoleID, T1.WFRequestTypeRule_UnitID, T1.WFRequestTypeRule_OccupationCollectionID, T1.WFRequestTypeRule_UnitCollectionID, T1.WFRequestTypeRule_RoleCollectionID, T1.WFRequestTypeRule_GradeCollectionID)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS WFRequestTypeRule_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS WFRequestTypeRule_PropertyCode, " & vbCrLf &
            "            T.RequestTypeID AS WFRequestTypeRule_RequestTypeID, " & vbCrLf &
            "            T.RuleNumber AS WFRequestTypeRule_RuleNumber, " & vbCrLf &
            "            T.OccupationCode AS WFRequestTypeRule_OccupationCode, " & vbCrLf &
            "            T.EmployeeTypeCode AS WFRequestTypeRule_EmployeeTypeCode, " & vbCrLf &
            "            T.GradeCode AS WFRequestTypeRule_GradeCode, " & vbCrLf &
            "            T.VacationTypeCode AS WFRequestTypeRule_VacationTypeCode, " & vbCrLf &
            "            T.RoleID AS WFRequestTypeRule_RoleID, " & vbCrLf &
            "            T.UnitID AS WFRequestTypeRule_UnitID, " & vbCrLf &
            "            T.OccupationCollectionID AS WFRequestTypeRule_OccupationCollectionID, " & vbCrLf &
            "            T.UnitCollectionID AS WFRequestTypeRule_UnitCollectionID, " & vbCrLf &
            "            T.RoleCollectionID AS WFRequestTypeRule_RoleCollectionID, " & vbCrLf &
            "            T.GradeCollectionID AS WFRequestTypeRule_GradeCollectionID, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.WFRequestTypeRules AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the WFRequestTypes view. Like GetView415, it assembles the text in a StringBuilder
    ''' before returning it.
    ''' </summary>
    Private Function GetView422() As KeyValuePair(Of String, String)
        ' The number passed here is again only a capacity hint for the builder and does not bound
        ' the length of the query.
        Dim builder As New System.Text.StringBuilder(2616)
        ' WFRequestTypes has no PropertyCode column in either list. Its constructor therefore
        ' starts with ClusterCode followed directly by RequestTypeID and takes 23 arguments; the
        ' inner SELECT has 24 columns, counting _from0.
        builder.Append(vbCrLf &
            "    SELECT VALUE -- Constructing WFRequestTypes" & vbCrLf &
            "        [BayanModel.WFRequestType](T1.WFRequestType_ClusterCode, T1.WFRequestType_RequestTypeID, T1.WFRequestType_RequestTypeName, T1.WFRequestType_RequestTypeNameAlternate, T1.WFRequestType_Used, T1.WFRequestType_RequestTypeSchema, T1.WFRequestType_ProtectedInBayan, T1.WFRequestType_RequestCatCode, T1.WFRequestType_RuleSubjectCode, T1.WFRequestType_SingleSignatureDuration, T1.WFRequestType_RequestStandardDuration, T1.WFRequestType_EscalateToRule, T1.WFRequestType_AffectedByMonthClosure, T1.WFRequestType_AutoClose, T1.WFRequestType_AutoPost, T1.WFRequestType_SystemCode, T1.WFRequestType_MaximumRequestPastDays, T1.WFRequestType_RequestTypeImpactID, T1.WFRequestType_ByPassImpact, T1.WFRequestType_RequestTypeClosingAgentID, T1.WFRequestType_SignatureReminderInterval, T1.WFRequestType_RequestReminderInterval, T1.WFRequestType_DefaultReportID)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS WFRequestType_ClusterCode, " & vbCrLf &
            "            T.RequestTypeID AS WFRequestType_RequestTypeID, " & vbCrLf &
            "            T.RequestTypeName AS WFRequestType_RequestTypeName, " & vbCrLf &
            "            T.RequestTypeNameAlternate AS WFRequestType_RequestTypeNameAlternate, " & vbCrLf &
            "            T.Used AS WFRequestType_Used, " & vbCrLf &
            "            T.RequestTypeSchema AS WFRequestType_RequestTypeSchema, " & vbCrLf &
            "            T.ProtectedInBayan AS WFRequestType_ProtectedInBayan, " & vbCrLf &
            "            T.RequestCatCode AS WFRequestType_RequestCatCode, " & vbCrLf &
            "            T.RuleSubjectCode AS WFRequestType_RuleSubjectCode, " & vbCrLf &
            "            T.SingleSignatureDuration AS WFRequestType_SingleSignatureDuration, " & vbCrLf &
            "            T.RequestStandardDuration AS WFRequestType_RequestStandardDuration, " & vbCrLf &
            "            T.EscalateToRule AS WFRequestType_EscalateToRule, " & vbCrLf &
            "            T.AffectedByMonthClosure AS WFRequestType_AffectedByMonthClosure, " & vbCrLf &
            "            T.AutoClose AS WFRequestType_AutoClose, " & vbCrLf &
            "            T.AutoPost AS WFRequestType_AutoPost, " & vbCrLf &
            "            T.SystemCode AS WFRequestType_SystemCode, " & vbCrLf &
            "            T.MaximumRequestPastDays AS WFRequestType_MaximumRequestPastDays, " & vbCrLf &
            "            T.RequestTypeImpactID AS WFRequestType_RequestTypeImpactID, " & vbCrLf &
            "            T.ByPassImpact AS WFRequestType_ByPassImpact, " & vbCrLf &
            "            T.RequestTypeClosingAgentID AS WFRequestType_RequestTypeClosingAgentID, " & vbCrLf &
            "            T.SignatureReminderInterval AS WFRequestType_SignatureReminderInterval, " & vbCrLf &
            "            T.RequestReminderInterval AS WFRequestType_RequestReminderInterval, " & vbCrLf &
            "            T.DefaultReportID AS WFRequestType_DefaultReportID, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.WFRequestTypes AS T" & vbCrLf &
            "    ) AS T1")

        ' Pairs the built text with the key BayanEntities.WFRequestTypes. ToString copies out the
        ' appended characters, so the returned string does not depend on the builder after this
        ' method returns.
        Return New KeyValuePair(Of String, String)("BayanEntities.WFRequestTypes", builder.ToString())
    End Function

    ''' <summary>
    ''' Builds the WorkPermits view from five store columns: the two shared codes, the permit code,
    ''' and two name columns.
    ''' </summary>
    Private Function GetView423() As KeyValuePair(Of String, String)

        ' As in every view here, the alias prefix is the entity type name, WorkPermit_, not the
        ' set name WorkPermits. Only the FROM clause and the key use the plural set name.
        Return New KeyValuePair(Of String, String)("BayanEntities.WorkPermits", vbCrLf &
            "    SELECT VALUE -- Constructing WorkPermits" & vbCrLf &
            "        [BayanModel.WorkPermit](T1.WorkPermit_ClusterCode, T1.WorkPermit_PropertyCode, T1.WorkPermit_WorkPermitCode, T1.WorkPermit_WorkPermitName, T1.WorkPermit_WorkPermitNameAlternate)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS WorkPermit_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS WorkPermit_PropertyCode, " & vbCrLf &
            "            T.WorkPermitCode AS WorkPermit_WorkPermitCode, " & vbCrLf &
            "            T.WorkPermitName AS WorkPermit_WorkPermitName, " & vbCrLf &
            "            T.WorkPermitNameAlternate AS WorkPermit_WorkPermitNameAlternate, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.WorkPermits AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the InputMasks view from seven store columns, ending with FieldSize and
    ''' FieldInputMask.
    ''' </summary>
    Private Function GetView424() As KeyValuePair(Of String, String)

        ' FieldInputMask is passed through as a plain column value. Nothing in this query applies
        ' or checks a mask; it only moves the stored value into the entity property.
        Return New KeyValuePair(Of String, String)("BayanEntities.InputMasks", vbCrLf &
            "    SELECT VALUE -- Constructing InputMasks" & vbCrLf &
            "        [BayanModel.InputMask](T1.InputMask_ClusterCode, T1.InputMask_PropertyCode, T1.InputMask_FieldCode, T1.InputMask_FieldName, T1.InputMask_FieldNameAlternate, T1.InputMask_FieldSize, T1.InputMask_FieldInputMask)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS InputMask_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS InputMask_PropertyCode, " & vbCrLf &
            "            T.FieldCode AS InputMask_FieldCode, " & vbCrLf &
            "            T.FieldName AS InputMask_FieldName, " & vbCrLf &
            "            T.FieldNameAlternate AS InputMask_FieldNameAlternate, " & vbCrLf &
            "            T.FieldSize AS InputMask_FieldSize, " & vbCrLf &
            "            T.FieldInputMask AS InputMask_FieldInputMask, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.InputMasks AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the CountryInterfaceCodes view, the narrowest in this group, with three constructor
    ''' arguments.
    ''' </summary>
    Private Function GetView425() As KeyValuePair(Of String, String)

        ' Here ClusterCode comes last rather than first. Both the constructor and the inner SELECT
        ' put it third, so the positional binding still lines up. Sorting either list to match the
        ' other views without changing the entity type's property order would misassign the
        ' values.
        Return New KeyValuePair(Of String, String)("BayanEntities.CountryInterfaceCodes", vbCrLf &
            "    SELECT VALUE -- Constructing CountryInterfaceCodes" & vbCrLf &
            "        [BayanModel.CountryInterfaceCode](T1.CountryInterfaceCode_CountryCode, T1.CountryInterfaceCode_InterfaceCode, T1.CountryInterfaceCode_ClusterCode)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.CountryCode AS CountryInterfaceCode_CountryCode, " & vbCrLf &
            "            T.InterfaceCode AS CountryInterfaceCode_InterfaceCode, " & vbCrLf &
            "            T.ClusterCode AS CountryInterfaceCode_ClusterCode, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.CountryInterfaceCodes AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the WFRequestAttachments view from seven store columns, under the same
    ''' one-row-per-entity rule as the other views.
    ''' </summary>
    Private Function GetView426() As KeyValuePair(Of String, String)

        ' The Attachment column is carried through like any other column, and its whole stored
        ' value is part of each constructed entity. Nothing in this query reads the attachment
        ' columns selectively.
        Return New KeyValuePair(Of String, String)("BayanEntities.WFRequestAttachments", vbCrLf &
            "    SELECT VALUE -- Constructing WFRequestAttachments" & vbCrLf &
            "        [BayanModel.WFRequestAttachment](T1.WFRequestAttachment_ClusterCode, T1.WFRequestAttachment_PropertyCode, T1.WFRequestAttachment_RequestID, T1.WFRequestAttachment_AttachmentID, T1.WFRequestAttachment_Attachment, T1.WFRequestAttachment_AttachmentType, T1.WFRequestAttachment_AttachmentName)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS WFRequestAttachment_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS WFRequestAttachment_PropertyCode, " & vbCrLf &
            "            T.RequestID AS WFRequestAttachment_RequestID, " & vbCrLf &
            "            T.AttachmentID AS WFRequestAttachment_AttachmentID, " & vbCrLf &
            "            T.Attachment AS WFRequestAttachment_Attachment, " & vbCrLf &
            "            T.AttachmentType AS WFRequestAttachment_AttachmentType, " & vbCrLf &
            "            T.AttachmentName AS WFRequestAttachment_AttachmentName, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.WFRequestAttachments AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the Languages view. Like WFRequestTypes, it has no PropertyCode, so each entity gets
    ''' four values: the cluster code, the language code, and the two name columns.
    ''' </summary>
    Private Function GetView427() As KeyValuePair(Of String, String)

        ' With no WHERE clause, a cluster's languages are separated only by whatever filter a
        ' caller applies to this entity set, not by this view.
        Return New KeyValuePair(Of String, String)("BayanEntities.Languages", vbCrLf &
            "    SELECT VALUE -- Constructing Languages" & vbCrLf &
            "        [BayanModel.Language](T1.Language_ClusterCode, T1.Language_LanguageCode, T1.Language_LanguageName, T1.Language_LanguageNameAlternate)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS Language_ClusterCode, " & vbCrLf &
            "            T.LanguageCode AS Language_LanguageCode, " & vbCrLf &
            "            T.LanguageName AS Language_LanguageName, " & vbCrLf &
            "            T.LanguageNameAlternate AS Language_LanguageNameAlternate, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.Languages AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the Religions view from five store columns, the last being InterfaceCode.
    ''' </summary>
    Private Function GetView428() As KeyValuePair(Of String, String)

        ' Religions has the same leading ClusterCode and no PropertyCode, matching Languages. Only
        ' the code, the names and InterfaceCode differ in the column list.
        Return New KeyValuePair(Of String, String)("BayanEntities.Religions", vbCrLf &
            "    SELECT VALUE -- Constructing Religions" & vbCrLf &
            "        [BayanModel.Religion](T1.Religion_ClusterCode, T1.Religion_ReligionCode, T1.Religion_ReligionName, T1.Religion_ReligionNameAlternate, T1.Religion_InterfaceCode)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS Religion_ClusterCode, " & vbCrLf &
            "            T.ReligionCode AS Religion_ReligionCode, " & vbCrLf &
            "            T.ReligionName AS Religion_ReligionName, " & vbCrLf &
            "            T.ReligionNameAlternate AS Religion_ReligionNameAlternate, " & vbCrLf &
            "            T.InterfaceCode AS Religion_InterfaceCode, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.Religions AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the WFRequestCurrentSignees view. Its first six columns mirror
    ''' WFRequestSignatureCandidates by name, and it adds a seventh, CreatedOn.
    ''' </summary>
    Private Function GetView429() As KeyValuePair(Of String, String)

        ' Although the column names overlap with the candidates view, each view reads only its own
        ' store table in its FROM clause. The two entity sets share no rows through this query.
        Return New KeyValuePair(Of String, String)("BayanEntities.WFRequestCurrentSignees", vbCrLf &
            "    SELECT VALUE -- Constructing WFRequestCurrentSignees" & vbCrLf &
            "        [BayanModel.WFRequestCurrentSignee](T1.WFRequestCurrentSignee_ClusterCode, T1.WFRequestCurrentSignee_PropertyCode, T1.WFRequestCurrentSignee_RequestID, T1.WFRequestCurrentSignee_SignatureNumber, T1.WFRequestCurrentSignee_SigneePropertyCode, T1.WFRequestCurrentSignee_SigneeNumber, T1.WFRequestCurrentSignee_CreatedOn)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS WFRequestCurrentSignee_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS WFRequestCurrentSignee_PropertyCode, " & vbCrLf &
            "            T.RequestID AS WFRequestCurrentSignee_RequestID, " & vbCrLf &
            "            T.SignatureNumber AS WFRequestCurrentSignee_SignatureNumber, " & vbCrLf &
            "            T.SigneePropertyCode AS WFRequestCurrentSignee_SigneePropertyCode, " & vbCrLf &
            "            T.SigneeNumber AS WFRequestCurrentSignee_SigneeNumber, " & vbCrLf &
            "            T.CreatedOn AS WFRequestCurrentSignee_CreatedOn, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.WFRequestCurrentSignees AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the IndemnityRules view: nine arguments, including ServiceYears, the two per-year day
    ''' counts and VoluntaryTerminationFactor.
    ''' </summary>
    Private Function GetView430() As KeyValuePair(Of String, String)

        ' The numeric rule columns are copied as stored, with no scaling or rounding. A value of
        ' 21 in IndemnityDaysPerYear, for example, reaches the entity as 21.
        Return New KeyValuePair(Of String, String)("BayanEntities.IndemnityRules", vbCrLf &
            "    SELECT VALUE -- Constructing IndemnityRules" & vbCrLf &
            "        [BayanModel.IndemnityRule](T1.IndemnityRule_ClusterCode, T1.IndemnityRule_PropertyCode, T1.IndemnityRule_RuleNumber, T1.IndemnityRule_ServiceYears, T1.IndemnityRule_IndemnityDaysPerYear, T1.IndemnityRule_VoluntaryTerminationFactor, T1.IndemnityRule_Foreigner, T1.IndemnityRule_OccupationCode, T1.IndemnityRule_IndemnityAccrualDaysPerYear)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS IndemnityRule_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS IndemnityRule_PropertyCode, " & vbCrLf &
            "            T.RuleNumber AS IndemnityRule_RuleNumber, " & vbCrLf &
            "            T.ServiceYears AS IndemnityRule_ServiceYears, " & vbCrLf &
            "            T.IndemnityDaysPerYear AS IndemnityRule_IndemnityDaysPerYear, " & vbCrLf &
            "            T.VoluntaryTerminationFactor AS IndemnityRule_VoluntaryTerminationFactor, " & vbCrLf &
            "            T.Foreigner AS IndemnityRule_Foreigner, " & vbCrLf &
            "            T.OccupationCode AS IndemnityRule_OccupationCode, " & vbCrLf &
            "            T.IndemnityAccrualDaysPerYear AS IndemnityRule_IndemnityAccrualDaysPerYear, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.IndemnityRules AS T" & vbCrLf &
            "    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the Clusters view, where ClusterCode is the entity's own code rather than a shared
    ''' prefix column, followed by the names, CompanyCode and ClusterLogo.
    ''' </summary>
    Private Function GetView431() As KeyValuePair(Of String, String)

        ' This is the last view in this class. Its key, BayanEntities.Clusters, has the same form
        ' as every other key here, and the query follows the same inner-rename, outer-construct
        ' shape, so a new view added here needs only another method of this form.
        Return New KeyValuePair(Of String, String)("BayanEntities.Clusters", vbCrLf &
            "    SELECT VALUE -- Constructing Clusters" & vbCrLf &
            "        [BayanModel.Cluster](T1.Cluster_ClusterCode, T1.Cluster_ClusterName, T1.Cluster_ClusterNameAlternate, T1.Cluster_CompanyCode, T1.Cluster_ClusterLogo)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS Cluster_ClusterCode, " & vbCrLf &
            "            T.ClusterName AS Cluster_ClusterName, " & vbCrLf &
            "            T.ClusterNameAlternate AS Cluster_ClusterNameAlternate, " & vbCrLf &
            "            T.CompanyCode AS Cluster_CompanyCode, " & vbCrLf &
            "            T.ClusterLogo AS Cluster_ClusterLogo, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.Clusters AS T" & vbCrLf &
            "    ) AS T1")

    End Function
End Class
End Namespace
