Imports System.Data.Mapping

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits EntityViewContainer

        Private Function GetView72() As KeyValuePair(Of String, String)
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.TROverallEvaluations", vbCrLf &
                "    SELECT VALUE -- Constructing TROverallEvaluations" & vbCrLf &
                "        [BayanModel.Store.TROverallEvaluations](T1.TROverallEvaluations_ClusterCode, T1.TROverallEvaluations_PropertyCode, T1.TROverallEvaluations_OverallEvaluationCode, T1.TROverallEvaluations_OverallEvaluationName, T1.TROverallEvaluations_OverallEvaluationNameAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS TROverallEvaluations_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS TROverallEvaluations_PropertyCode, " & vbCrLf &
                "            T.OverallEvaluationCode AS TROverallEvaluations_OverallEvaluationCode, " & vbCrLf &
                "            T.OverallEvaluationName AS TROverallEvaluations_OverallEvaluationName, " & vbCrLf &
                "            T.OverallEvaluationNameAlternate AS TROverallEvaluations_OverallEvaluationNameAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.TROverallEvaluations AS T" & vbCrLf &
                "    ) AS T1")
            Return view
        End Function

        Private Function GetView73() As KeyValuePair(Of String, String)
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.TRPropertyTrainingNeeds", vbCrLf &
                "    SELECT VALUE -- Constructing TRPropertyTrainingNeeds" & vbCrLf &
                "        [BayanModel.Store.TRPropertyTrainingNeeds](T1.TRPropertyTrainingNeeds_ClusterCode, T1.TRPropertyTrainingNeeds_PropertyCode, T1.TRPropertyTrainingNeeds_CourseCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS TRPropertyTrainingNeeds_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS TRPropertyTrainingNeeds_PropertyCode, " & vbCrLf &
                "            T.CourseCode AS TRPropertyTrainingNeeds_CourseCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.TRPropertyTrainingNeeds AS T" & vbCrLf &
                "    ) AS T1")
            Return view
        End Function

        Private Function GetView74() As KeyValuePair(Of String, String)
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.TRTutors", vbCrLf &
                "    SELECT VALUE -- Constructing TRTutors" & vbCrLf &
                "        [BayanModel.Store.TRTutors](T1.TRTutors_ClusterCode, T1.TRTutors_PropertyCode, T1.TRTutors_TutorCode, T1.TRTutors_TutorName, T1.TRTutors_TutorNameAlternate, T1.TRTutors_InstituteCode, T1.TRTutors_Position, T1.TRTutors_Qualifications)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS TRTutors_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS TRTutors_PropertyCode, " & vbCrLf &
                "            T.TutorCode AS TRTutors_TutorCode, " & vbCrLf &
                "            T.TutorName AS TRTutors_TutorName, " & vbCrLf &
                "            T.TutorNameAlternate AS TRTutors_TutorNameAlternate, " & vbCrLf &
                "            T.InstituteCode AS TRTutors_InstituteCode, " & vbCrLf &
                "            T.Position AS TRTutors_Position, " & vbCrLf &
                "            T.Qualifications AS TRTutors_Qualifications, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.TRTutors AS T" & vbCrLf &
                "    ) AS T1")
            Return view
        End Function

        Private Function GetView75() As KeyValuePair(Of String, String)
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.TRUnitTrainingNeeds", vbCrLf &
                "    SELECT VALUE -- Constructing TRUnitTrainingNeeds" & vbCrLf &
                "        [BayanModel.Store.TRUnitTrainingNeeds](T1.TRUnitTrainingNeeds_ClusterCode, T1.TRUnitTrainingNeeds_PropertyCode, T1.TRUnitTrainingNeeds_UnitID, T1.TRUnitTrainingNeeds_CourseCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS TRUnitTrainingNeeds_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS TRUnitTrainingNeeds_PropertyCode, " & vbCrLf &
                "            T.UnitID AS TRUnitTrainingNeeds_UnitID, " & vbCrLf &
                "            T.CourseCode AS TRUnitTrainingNeeds_CourseCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.TRUnitTrainingNeeds AS T" & vbCrLf &
                "    ) AS T1")
            Return view
        End Function

        Private Function GetView76() As KeyValuePair(Of String, String)
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.UnitOccupations", vbCrLf &
                "    SELECT VALUE -- Constructing UnitOccupations" & vbCrLf &
                "        [BayanModel.Store.UnitOccupations](T1.UnitOccupations_ClusterCode, T1.UnitOccupations_PropertyCode, T1.UnitOccupations_UnitID, T1.UnitOccupations_OccupationCode, T1.UnitOccupations_Active, T1.UnitOccupations_ParentClusterCode, T1.UnitOccupations_ParentPropertyCode, T1.UnitOccupations_ParentUnitID, T1.UnitOccupations_ParentOccupationCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS UnitOccupations_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS UnitOccupations_PropertyCode, " & vbCrLf &
                "            T.UnitID AS UnitOccupations_UnitID, " & vbCrLf &
                "            T.OccupationCode AS UnitOccupations_OccupationCode, " & vbCrLf &
                "            T.Active AS UnitOccupations_Active, " & vbCrLf &
                "            T.ParentClusterCode AS UnitOccupations_ParentClusterCode, " & vbCrLf &
                "            T.ParentPropertyCode AS UnitOccupations_ParentPropertyCode, " & vbCrLf &
                "            T.ParentUnitID AS UnitOccupations_ParentUnitID, " & vbCrLf &
                "            T.ParentOccupationCode AS UnitOccupations_ParentOccupationCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.UnitOccupations AS T" & vbCrLf &
                "    ) AS T1")
            Return view
        End Function

        Private Function GetView77() As KeyValuePair(Of String, String)
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.VacationEntitlements", vbCrLf &
                "    SELECT VALUE -- Constructing VacationEntitlements" & vbCrLf &
                "        [BayanModel.Store.VacationEntitlements](T1.VacationEntitlements_ClusterCode, T1.VacationEntitlements_PropertyCode, T1.VacationEntitlements_VacationTypeCode, T1.VacationEntitlements_RuleNumber, T1.VacationEntitlements_ServiceYears, T1.VacationEntitlements_EntitlementDays, T1.VacationEntitlements_EmployeeTypeCode, T1.VacationEntitlements_EmployeeTypeCollectionID, T1.VacationEntitlements_GradeCode, T1.VacationEntitlements_GradeCollectionID, T1.VacationEntitlements_LevelCode, T1.VacationEntitlements_ServiceYearsTypeID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS VacationEntitlements_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS VacationEntitlements_PropertyCode, " & vbCrLf &
                "            T.VacationTypeCode AS VacationEntitlements_VacationTypeCode, " & vbCrLf &
                "            T.RuleNumber AS VacationEntitlements_RuleNumber, " & vbCrLf &
                "            T.ServiceYears AS VacationEntitlements_ServiceYears, " & vbCrLf &
                "            T.EntitlementDays AS VacationEntitlements_EntitlementDays, " & vbCrLf &
                "            T.EmployeeTypeCode AS VacationEntitlements_EmployeeTypeCode, " & vbCrLf &
                "            T.EmployeeTypeCollectionID AS VacationEntitlements_EmployeeTypeCollectionID, " & vbCrLf &
                "            T.GradeCode AS VacationEntitlements_GradeCode, " & vbCrLf &
                "            T.GradeCollectionID AS VacationEntitlements_GradeCollectionID, " & vbCrLf &
                "            T.LevelCode AS VacationEntitlements_LevelCode, " & vbCrLf &
                "            T.ServiceYearsTypeID AS VacationEntitlements_ServiceYearsTypeID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.VacationEntitlements AS T" & vbCrLf &
                "    ) AS T1")
            Return view
        End Function

        Private Function GetView78() As KeyValuePair(Of String, String)
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.VacationRules", vbCrLf &
                "    SELECT VALUE -- Constructing VacationRules" & vbCrLf &
                "        [BayanModel.Store.VacationRules](T1.VacationRules_ClusterCode, T1.VacationRules_PropertyCode, T1.VacationRules_VacationTypeCode, T1.VacationRules_RuleNumber, T1.VacationRules_VacationDays, T1.VacationRules_CoveragePercent)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS VacationRules_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS VacationRules_PropertyCode, " & vbCrLf &
                "            T.VacationTypeCode AS VacationRules_VacationTypeCode, " & vbCrLf &
                "            T.RuleNumber AS VacationRules_RuleNumber, " & vbCrLf &
                "            T.VacationDays AS VacationRules_VacationDays, " & vbCrLf &
                "            T.CoveragePercent AS VacationRules_CoveragePercent, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.VacationRules AS T" & vbCrLf &
                "    ) AS T1")
            Return view
        End Function

        Private Function GetView79() As KeyValuePair(Of String, String)
            Dim commandDefinitionBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(3719)
            commandDefinitionBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing VacationTypes" & vbCrLf & "        [BayanModel.Store.Vaca")
            commandDefinitionBuilder.Append("tionTypes](T1.VacationTypes_ClusterCode, T1.VacationTypes_PropertyCode, T1.Vacat")
            commandDefinitionBuilder.Append("ionTypes_VacationTypeCode, T1.VacationTypes_VacationTypeName, T1.VacationTypes_V")
            commandDefinitionBuilder.Append("acationTypeNameAlternate, T1.VacationTypes_PaymentAllowanceCode, T1.VacationType")
            commandDefinitionBuilder.Append("s_VacationSymbol, T1.VacationTypes_Paid, T1.VacationTypes_IsLeave, T1.VacationTy")
            commandDefinitionBuilder.Append("pes_LeaveName, T1.VacationTypes_LeaveNameAlternate, T1.VacationTypes_DeductFromT")
            commandDefinitionBuilder.Append("KHours, T1.VacationTypes_DefaultAnnualDays, T1.VacationTypes_AutoCredit, T1.Vaca")
            commandDefinitionBuilder.Append("tionTypes_MonthlyAutoCredit, T1.VacationTypes_Accrued, T1.VacationTypes_MaximumA")
            commandDefinitionBuilder.Append("ccrualYears, T1.VacationTypes_TKFunctionKey, T1.VacationTypes_AffectsDueSalary, ")
            commandDefinitionBuilder.Append("T1.VacationTypes_PartialCredit, T1.VacationTypes_DeductionCode, T1.VacationTypes")
            commandDefinitionBuilder.Append("_MaxMonthlyLeaveHours, T1.VacationTypes_CreditFactor, T1.VacationTypes_CheckAgai")
            commandDefinitionBuilder.Append("nstVacationBalance, T1.VacationTypes_RequiresBOMapping, T1.VacationTypes_UseInAt")
            commandDefinitionBuilder.Append("tendanceSheet, T1.VacationTypes_PaidVacationFactor, T1.VacationTypes_MaximumOver")
            commandDefinitionBuilder.Append("draft, T1.VacationTypes_VacationDaysBasedonWorkingDays, T1.VacationTypes_Used, T")
            commandDefinitionBuilder.Append("1.VacationTypes_AffectsBenefits, T1.VacationTypes_UsedInWFRequests, T1.VacationT")
            commandDefinitionBuilder.Append("ypes_GenderCode, T1.VacationTypes_CostModeCode, T1.VacationTypes_ScouterLeaveTyp")
            commandDefinitionBuilder.Append("eID)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.ClusterCode AS VacationTypes_Cl")
            commandDefinitionBuilder.Append("usterCode, " & vbCrLf & "            T.PropertyCode AS VacationTypes_PropertyCode, " & vbCrLf & "       ")
            commandDefinitionBuilder.Append("     T.VacationTypeCode AS VacationTypes_VacationTypeCode, " & vbCrLf & "            T.Vacat")
            commandDefinitionBuilder.Append("ionTypeName AS VacationTypes_VacationTypeName, " & vbCrLf & "            T.VacationTypeNameA")
            commandDefinitionBuilder.Append("lternate AS VacationTypes_VacationTypeNameAlternate, " & vbCrLf & "            T.PaymentAllo")
            commandDefinitionBuilder.Append("wanceCode AS VacationTypes_PaymentAllowanceCode, " & vbCrLf & "            T.VacationSymbol ")
            commandDefinitionBuilder.Append("AS VacationTypes_VacationSymbol, " & vbCrLf & "            T.Paid AS VacationTypes_Paid, " & vbCrLf & " ")
            commandDefinitionBuilder.Append("           T.IsLeave AS VacationTypes_IsLeave, " & vbCrLf & "            T.LeaveName AS Vaca")
            commandDefinitionBuilder.Append("tionTypes_LeaveName, " & vbCrLf & "            T.LeaveNameAlternate AS VacationTypes_LeaveNa")
            commandDefinitionBuilder.Append("meAlternate, " & vbCrLf & "            T.DeductFromTKHours AS VacationTypes_DeductFromTKHour")
            commandDefinitionBuilder.Append("s, " & vbCrLf & "            T.DefaultAnnualDays AS VacationTypes_DefaultAnnualDays, " & vbCrLf & "     ")
            commandDefinitionBuilder.Append("       T.AutoCredit AS VacationTypes_AutoCredit, " & vbCrLf & "            T.MonthlyAutoCred")
            commandDefinitionBuilder.Append("it AS VacationTypes_MonthlyAutoCredit, " & vbCrLf & "            T.Accrued AS VacationTypes_")
            commandDefinitionBuilder.Append("Accrued, " & vbCrLf & "            T.MaximumAccrualYears AS VacationTypes_MaximumAccrualYear")
            commandDefinitionBuilder.Append("s, " & vbCrLf & "            T.TKFunctionKey AS VacationTypes_TKFunctionKey, " & vbCrLf & "            T")
            commandDefinitionBuilder.Append(".AffectsDueSalary AS VacationTypes_AffectsDueSalary, " & vbCrLf & "            T.PartialCred")
            commandDefinitionBuilder.Append("it AS VacationTypes_PartialCredit, " & vbCrLf & "            T.DeductionCode AS VacationType")
            commandDefinitionBuilder.Append("s_DeductionCode, " & vbCrLf & "            T.MaxMonthlyLeaveHours AS VacationTypes_MaxMonthl")
            commandDefinitionBuilder.Append("yLeaveHours, " & vbCrLf & "            T.CreditFactor AS VacationTypes_CreditFactor, " & vbCrLf & "     ")
            commandDefinitionBuilder.Append("       T.CheckAgainstVacationBalance AS VacationTypes_CheckAgainstVacationBalanc")
            commandDefinitionBuilder.Append("e, " & vbCrLf & "            T.RequiresBOMapping AS VacationTypes_RequiresBOMapping, " & vbCrLf & "     ")
            commandDefinitionBuilder.Append("       T.UseInAttendanceSheet AS VacationTypes_UseInAttendanceSheet, " & vbCrLf & "         ")
            commandDefinitionBuilder.Append("   T.PaidVacationFactor AS VacationTypes_PaidVacationFactor, " & vbCrLf & "            T.Max")
            commandDefinitionBuilder.Append("imumOverdraft AS VacationTypes_MaximumOverdraft, " & vbCrLf & "            T.VacationDaysBas")
            commandDefinitionBuilder.Append("edonWorkingDays AS VacationTypes_VacationDaysBasedonWorkingDays, " & vbCrLf & "            T")
            commandDefinitionBuilder.Append(".Used AS VacationTypes_Used, " & vbCrLf & "            T.AffectsBenefits AS VacationTypes_Af")
            commandDefinitionBuilder.Append("fectsBenefits, " & vbCrLf & "            T.UsedInWFRequests AS VacationTypes_UsedInWFRequest")
            commandDefinitionBuilder.Append("s, " & vbCrLf & "            T.GenderCode AS VacationTypes_GenderCode, " & vbCrLf & "            T.CostM")
            commandDefinitionBuilder.Append("odeCode AS VacationTypes_CostModeCode, " & vbCrLf & "            T.ScouterLeaveTypeID AS Vac")
            commandDefinitionBuilder.Append("ationTypes_ScouterLeaveTypeID, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM BayanE")
            commandDefinitionBuilder.Append("ntities.VacationTypes AS T" & vbCrLf & "    ) AS T1")
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.VacationTypes", commandDefinitionBuilder.ToString())
            Return view
        End Function

        Private Function GetView80() As KeyValuePair(Of String, String)
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.WarningReasons", vbCrLf &
                "    SELECT VALUE -- Constructing WarningReasons" & vbCrLf &
                "        [BayanModel.Store.WarningReasons](T1.WarningReasons_ClusterCode, T1.WarningReasons_PropertyCode, T1.WarningReasons_WarningReasonCode, T1.WarningReasons_WarningReasonName, T1.WarningReasons_WarningReasonNameAlternate, T1.WarningReasons_ReasonDescription, T1.WarningReasons_ReasonDescriptionAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS WarningReasons_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS WarningReasons_PropertyCode, " & vbCrLf &
                "            T.WarningReasonCode AS WarningReasons_WarningReasonCode, " & vbCrLf &
                "            T.WarningReasonName AS WarningReasons_WarningReasonName, " & vbCrLf &
                "            T.WarningReasonNameAlternate AS WarningReasons_WarningReasonNameAlternate, " & vbCrLf &
                "            T.ReasonDescription AS WarningReasons_ReasonDescription, " & vbCrLf &
                "            T.ReasonDescriptionAlternate AS WarningReasons_ReasonDescriptionAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.WarningReasons AS T" & vbCrLf &
                "    ) AS T1")
            Return view
        End Function

        Private Function GetView81() As KeyValuePair(Of String, String)
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.WarningTypes", vbCrLf &
                "    SELECT VALUE -- Constructing WarningTypes" & vbCrLf &
                "        [BayanModel.Store.WarningTypes](T1.WarningTypes_ClusterCode, T1.WarningTypes_PropertyCode, T1.WarningTypes_WarningTypeCode, T1.WarningTypes_WarningTypeName, T1.WarningTypes_WarningTypeNameAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS WarningTypes_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS WarningTypes_PropertyCode, " & vbCrLf &
                "            T.WarningTypeCode AS WarningTypes_WarningTypeCode, " & vbCrLf &
                "            T.WarningTypeName AS WarningTypes_WarningTypeName, " & vbCrLf &
                "            T.WarningTypeNameAlternate AS WarningTypes_WarningTypeNameAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.WarningTypes AS T" & vbCrLf &
                "    ) AS T1")
            Return view
        End Function

        Private Function GetView82() As KeyValuePair(Of String, String)
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequests", vbCrLf &
                "    SELECT VALUE -- Constructing WFRequests" & vbCrLf &
                "        [BayanModel.Store.WFRequests](T1.WFRequests_ClusterCode, T1.WFRequests_PropertyCode, T1.WFRequests_RequestID, T1.WFRequests_RequestTypeID, T1.WFRequests_RequestedByNumber, T1.WFRequests_RequestDate, T1.WFRequests_RequestStateCode, T1.WFRequests_RequestDetails, T1.WFRequests_EmployeeNumber, T1.WFRequests_StateChangedByPropertyCode, T1.WFRequests_StateChangedByEmployeeNumber, T1.WFRequests_RequestApprovalDeadline, T1.WFRequests_WithdrawRequested)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS WFRequests_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS WFRequests_PropertyCode, " & vbCrLf &
                "            T.RequestID AS WFRequests_RequestID, " & vbCrLf &
                "            T.RequestTypeID AS WFRequests_RequestTypeID, " & vbCrLf &
                "            T.RequestedByNumber AS WFRequests_RequestedByNumber, " & vbCrLf &
                "            T.RequestDate AS WFRequests_RequestDate, " & vbCrLf &
                "            T.RequestStateCode AS WFRequests_RequestStateCode, " & vbCrLf &
                "            T.RequestDetails AS WFRequests_RequestDetails, " & vbCrLf &
                "            T.EmployeeNumber AS WFRequests_EmployeeNumber, " & vbCrLf &
                "            T.StateChangedByPropertyCode AS WFRequests_StateChangedByPropertyCode, " & vbCrLf &
                "            T.StateChangedByEmployeeNumber AS WFRequests_StateChangedByEmployeeNumber, " & vbCrLf &
                "            T.RequestApprovalDeadline AS WFRequests_RequestApprovalDeadline, " & vbCrLf &
                "            T.WithdrawRequested AS WFRequests_WithdrawRequested, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.WFRequests AS T" & vbCrLf &
                "    ) AS T1")
            Return view
        End Function

        Private Function GetView83() As KeyValuePair(Of String, String)
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestSignatureCandidates", vbCrLf &
                "    SELECT VALUE -- Constructing WFRequestSignatureCandidates" & vbCrLf &
                "        [BayanModel.Store.WFRequestSignatureCandidates](T1.WFRequestSignatureCandidates_ClusterCode, T1.WFRequestSignatureCandidates_PropertyCode, T1.WFRequestSignatureCandidates_RequestID, T1.WFRequestSignatureCandidates_SignatureNumber, T1.WFRequestSignatureCandidates_SigneePropertyCode, T1.WFRequestSignatureCandidates_SigneeNumber)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS WFRequestSignatureCandidates_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS WFRequestSignatureCandidates_PropertyCode, " & vbCrLf &
                "            T.RequestID AS WFRequestSignatureCandidates_RequestID, " & vbCrLf &
                "            T.SignatureNumber AS WFRequestSignatureCandidates_SignatureNumber, " & vbCrLf &
                "            T.SigneePropertyCode AS WFRequestSignatureCandidates_SigneePropertyCode, " & vbCrLf &
                "            T.SigneeNumber AS WFRequestSignatureCandidates_SigneeNumber, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.WFRequestSignatureCandidates AS T" & vbCrLf &
                "    ) AS T1")
            Return view
        End Function

        Private Function GetView84() As KeyValuePair(Of String, String)
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestSignatures", vbCrLf &
                "    SELECT VALUE -- Constructing WFRequestSignatures" & vbCrLf &
                "        [BayanModel.Store.WFRequestSignatures](T1.WFRequestSignatures_ClusterCode, T1.WFRequestSignatures_PropertyCode, T1.WFRequestSignatures_RequestID, T1.WFRequestSignatures_SignatureNumber, T1.WFRequestSignatures_SignedByNumber, T1.WFRequestSignatures_SignedOn, T1.WFRequestSignatures_NotificationEmails, T1.WFRequestSignatures_Comments, T1.WFRequestSignatures_SignedByPropertyCode, T1.WFRequestSignatures_SignatureOrder, T1.WFRequestSignatures_BatchNumber, T1.WFRequestSignatures_BatchOrder, T1.WFRequestSignatures_SignatureDeadline)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS WFRequestSignatures_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS WFRequestSignatures_PropertyCode, " & vbCrLf &
                "            T.RequestID AS WFRequestSignatures_RequestID, " & vbCrLf &
                "            T.SignatureNumber AS WFRequestSignatures_SignatureNumber, " & vbCrLf &
                "            T.SignedByNumber AS WFRequestSignatures_SignedByNumber, " & vbCrLf &
                "            T.SignedOn AS WFRequestSignatures_SignedOn, " & vbCrLf &
                "            T.NotificationEmails AS WFRequestSignatures_NotificationEmails, " & vbCrLf &
                "            T.Comments AS WFRequestSignatures_Comments, " & vbCrLf &
                "            T.SignedByPropertyCode AS WFRequestSignatures_SignedByPropertyCode, " & vbCrLf &
                "            T.SignatureOrder AS WFRequestSignatures_SignatureOrder, " & vbCrLf &
                "            T.BatchNumber AS WFRequestSignatures_BatchNumber, " & vbCrLf &
                "            T.BatchOrder AS WFRequestSignatures_BatchOrder, " & vbCrLf &
                "            T.SignatureDeadline AS WFRequestSignatures_SignatureDeadline, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.WFRequestSignatures AS T" & vbCrLf &
                "    ) AS T1")
            Return view
        End Function

        Private Function GetView85() As KeyValuePair(Of String, String)
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestTypeRules", vbCrLf &
                "    SELECT VALUE -- Constructing WFRequestTypeRules" & vbCrLf &
                "        [BayanModel.Store.WFRequestTypeRules](T1.WFRequestTypeRules_ClusterCode, T1.WFRequestTypeRules_PropertyCode, T1.WFRequestTypeRules_RequestTypeID, T1.WFRequestTypeRules_RuleNumber, T1.WFRequestTypeRules_OccupationCode, T1.WFRequestTypeRules_EmployeeTypeCode, T1.WFRequestTypeRules_GradeCode, T1.WFRequestTypeRules_VacationTypeCode, T1.WFRequestTypeRules_RoleID, T1.WFRequestTypeRules_UnitID, T1.WFRequestTypeRules_OccupationCollectionID, T1.WFRequestTypeRules_UnitCollectionID, T1.WFRequestTypeRules_RoleCollectionID, T1.WFRequestTypeRules_GradeCollectionID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS WFRequestTypeRules_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS WFRequestTypeRules_PropertyCode, " & vbCrLf &
                "            T.RequestTypeID AS WFRequestTypeRules_RequestTypeID, " & vbCrLf &
                "            T.RuleNumber AS WFRequestTypeRules_RuleNumber, " & vbCrLf &
                "            T.OccupationCode AS WFRequestTypeRules_OccupationCode, " & vbCrLf &
                "            T.EmployeeTypeCode AS WFRequestTypeRules_EmployeeTypeCode, " & vbCrLf &
                "            T.GradeCode AS WFRequestTypeRules_GradeCode, " & vbCrLf &
                "            T.VacationTypeCode AS WFRequestTypeRules_VacationTypeCode, " & vbCrLf &
                "            T.RoleID AS WFRequestTypeRules_RoleID, " & vbCrLf &
                "            T.UnitID AS WFRequestTypeRules_UnitID, " & vbCrLf &
                "            T.OccupationCollectionID AS WFRequestTypeRules_OccupationCollectionID, " & vbCrLf &
                "            T.UnitCollectionID AS WFRequestTypeRules_UnitCollectionID, " & vbCrLf &
                "            T.RoleCollectionID AS WFRequestTypeRules_RoleCollectionID, " & vbCrLf &
                "            T.GradeCollectionID AS WFRequestTypeRules_GradeCollectionID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.WFRequestTypeRules AS T" & vbCrLf &
                "    ) AS T1")
            Return view
        End Function

        Private Function GetView86() As KeyValuePair(Of String, String)
            Dim commandDefinitionBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(2658)
            commandDefinitionBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing WFRequestTypes" & vbCrLf & "        [BayanModel.Store.WFR")
            commandDefinitionBuilder.Append("equestTypes](T1.WFRequestTypes_ClusterCode, T1.WFRequestTypes_RequestTypeID, T1.")
            commandDefinitionBuilder.Append("WFRequestTypes_RequestTypeName, T1.WFRequestTypes_RequestTypeNameAlternate, T1.W")
            commandDefinitionBuilder.Append("FRequestTypes_Used, T1.WFRequestTypes_RequestTypeSchema, T1.WFRequestTypes_Prote")
            commandDefinitionBuilder.Append("ctedInBayan, T1.WFRequestTypes_RequestCatCode, T1.WFRequestTypes_RuleSubjectCode")
            commandDefinitionBuilder.Append(", T1.WFRequestTypes_SingleSignatureDuration, T1.WFRequestTypes_RequestStandardDu")
            commandDefinitionBuilder.Append("ration, T1.WFRequestTypes_EscalateToRule, T1.WFRequestTypes_AffectedByMonthClosu")
            commandDefinitionBuilder.Append("re, T1.WFRequestTypes_AutoClose, T1.WFRequestTypes_AutoPost, T1.WFRequestTypes_S")
            commandDefinitionBuilder.Append("ystemCode, T1.WFRequestTypes_MaximumRequestPastDays, T1.WFRequestTypes_RequestTy")
            commandDefinitionBuilder.Append("peImpactID, T1.WFRequestTypes_ByPassImpact, T1.WFRequestTypes_RequestTypeClosing")
            commandDefinitionBuilder.Append("AgentID, T1.WFRequestTypes_SignatureReminderInterval, T1.WFRequestTypes_RequestR")
            commandDefinitionBuilder.Append("eminderInterval, T1.WFRequestTypes_DefaultReportID)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT ")
            commandDefinitionBuilder.Append(vbCrLf & "            T.ClusterCode AS WFRequestTypes_ClusterCode, " & vbCrLf & "            T.Reque")
            commandDefinitionBuilder.Append("stTypeID AS WFRequestTypes_RequestTypeID, " & vbCrLf & "            T.RequestTypeName AS WFR")
            commandDefinitionBuilder.Append("equestTypes_RequestTypeName, " & vbCrLf & "            T.RequestTypeNameAlternate AS WFReque")
            commandDefinitionBuilder.Append("stTypes_RequestTypeNameAlternate, " & vbCrLf & "            T.Used AS WFRequestTypes_Used, " & vbCr)
            commandDefinitionBuilder.Append(vbLf & "            T.RequestTypeSchema AS WFRequestTypes_RequestTypeSchema, " & vbCrLf & "        ")
            commandDefinitionBuilder.Append("    T.ProtectedInBayan AS WFRequestTypes_ProtectedInBayan, " & vbCrLf & "            T.Reque")
            commandDefinitionBuilder.Append("stCatCode AS WFRequestTypes_RequestCatCode, " & vbCrLf & "            T.RuleSubjectCode AS W")
            commandDefinitionBuilder.Append("FRequestTypes_RuleSubjectCode, " & vbCrLf & "            T.SingleSignatureDuration AS WFRequ")
            commandDefinitionBuilder.Append("estTypes_SingleSignatureDuration, " & vbCrLf & "            T.RequestStandardDuration AS WFR")
            commandDefinitionBuilder.Append("equestTypes_RequestStandardDuration, " & vbCrLf & "            T.EscalateToRule AS WFRequest")
            commandDefinitionBuilder.Append("Types_EscalateToRule, " & vbCrLf & "            T.AffectedByMonthClosure AS WFRequestTypes_A")
            commandDefinitionBuilder.Append("ffectedByMonthClosure, " & vbCrLf & "            T.AutoClose AS WFRequestTypes_AutoClose, " & vbCrLf)
            commandDefinitionBuilder.Append("            T.AutoPost AS WFRequestTypes_AutoPost, " & vbCrLf & "            T.SystemCode AS")
            commandDefinitionBuilder.Append(" WFRequestTypes_SystemCode, " & vbCrLf & "            T.MaximumRequestPastDays AS WFRequestT")
            commandDefinitionBuilder.Append("ypes_MaximumRequestPastDays, " & vbCrLf & "            T.RequestTypeImpactID AS WFRequestTyp")
            commandDefinitionBuilder.Append("es_RequestTypeImpactID, " & vbCrLf & "            T.ByPassImpact AS WFRequestTypes_ByPassImp")
            commandDefinitionBuilder.Append("act, " & vbCrLf & "            T.RequestTypeClosingAgentID AS WFRequestTypes_RequestTypeClos")
            commandDefinitionBuilder.Append("ingAgentID, " & vbCrLf & "            T.SignatureReminderInterval AS WFRequestTypes_Signatur")
            commandDefinitionBuilder.Append("eReminderInterval, " & vbCrLf & "            T.RequestReminderInterval AS WFRequestTypes_Req")
            commandDefinitionBuilder.Append("uestReminderInterval, " & vbCrLf & "            T.DefaultReportID AS WFRequestTypes_DefaultR")
            commandDefinitionBuilder.Append("eportID, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM BayanEntities.WFRequestTypes")
            commandDefinitionBuilder.Append(" AS T" & vbCrLf & "    ) AS T1")
            Dim view As New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestTypes", commandDefinitionBuilder.ToString())
            Return view
        End Function

    End Class

End Namespace
