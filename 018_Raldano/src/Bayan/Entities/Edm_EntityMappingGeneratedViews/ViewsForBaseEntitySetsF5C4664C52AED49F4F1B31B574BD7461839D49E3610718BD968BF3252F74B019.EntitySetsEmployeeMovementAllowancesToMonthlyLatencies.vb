' Supplies fixed mapping views for fourteen entity sets of the BayanEntities container. Each view
' is a pair of the qualified entity set name and an Entity SQL query over the matching
' BayanModelStoreContainer store set. Each GetView method builds one KeyValuePair from string
' literals joined with vbCrLf and returns it, with no shared state, no parameters and no required
' call order. Each query reads every column of a single store set with no filter or join and
' renames the columns with an entity-name prefix in an inner SELECT. The outer SELECT VALUE then
' passes those aliases to the BayanModel type constructor. The class inherits EntityViewContainer
' from the Entity Framework mapping namespace.
Option Strict Off
Option Explicit On

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Produces the view for EmployeeMovementAllowances. Key and text are constant literals, so
        ''' repeated calls yield equal pairs and the result depends on nothing outside the method.
        ''' </summary>
        Private Function GetView448() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key names the conceptual set as container.set, while the query's FROM names the
            ' store set. The inner SELECT renames each store column to EmployeeMovementAllowance_
            ' plus the column name, and the outer constructor lists those aliases in the order of
            ' the type's properties. ClusterCode, MovementID, PropertyCode, AllowanceCode,
            ' OldAllowanceAmount, AllowanceIncreaseAmount, NewAllowanceAmount and StartDate
            ' therefore fill eight arguments in that sequence. A new column must be added to both
            ' lists at matching positions.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeMovementAllowances", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovementAllowances" & vbCrLf &
                "        [BayanModel.EmployeeMovementAllowance](T1.EmployeeMovementAllowance_ClusterCode, T1.EmployeeMovementAllowance_MovementID, T1.EmployeeMovementAllowance_PropertyCode, T1.EmployeeMovementAllowance_AllowanceCode, T1.EmployeeMovementAllowance_OldAllowanceAmount, T1.EmployeeMovementAllowance_AllowanceIncreaseAmount, T1.EmployeeMovementAllowance_NewAllowanceAmount, T1.EmployeeMovementAllowance_StartDate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovementAllowance_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovementAllowance_MovementID, " & vbCrLf &
                "            T.PropertyCode AS EmployeeMovementAllowance_PropertyCode, " & vbCrLf &
                "            T.AllowanceCode AS EmployeeMovementAllowance_AllowanceCode, " & vbCrLf &
                "            T.OldAllowanceAmount AS EmployeeMovementAllowance_OldAllowanceAmount, " & vbCrLf &
                "            T.AllowanceIncreaseAmount AS EmployeeMovementAllowance_AllowanceIncreaseAmount, " & vbCrLf &
                "            T.NewAllowanceAmount AS EmployeeMovementAllowance_NewAllowanceAmount, " & vbCrLf &
                "            T.StartDate AS EmployeeMovementAllowance_StartDate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovementAllowances AS T" & vbCrLf &
                "    ) AS T1")
            ' KeyValuePair is a structure, so the caller gets its own copy of the pair. The query
            ' text begins with a line break because the literal chain opens with vbCrLf.
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementBonusEligibilities view in the same two-level shape as the
        ''' allowance view, over a five-column store set that has no PropertyCode.
        ''' </summary>
        Private Function GetView449() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The old and new EligibleForBonus columns sit between MovementID and StartDate in
            ' both the alias list and the constructor. Traced for one store row,
            ' OldEligibleForBonus becomes the third constructor argument and NewEligibleForBonus
            ' the fourth. Swapping them in only one list would store each flag in the other's
            ' property.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeMovementBonusEligibilities", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovementBonusEligibilities" & vbCrLf &
                "        [BayanModel.EmployeeMovementBonusEligibility](T1.EmployeeMovementBonusEligibility_ClusterCode, T1.EmployeeMovementBonusEligibility_MovementID, T1.EmployeeMovementBonusEligibility_OldEligibleForBonus, T1.EmployeeMovementBonusEligibility_NewEligibleForBonus, T1.EmployeeMovementBonusEligibility_StartDate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovementBonusEligibility_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovementBonusEligibility_MovementID, " & vbCrLf &
                "            T.OldEligibleForBonus AS EmployeeMovementBonusEligibility_OldEligibleForBonus, " & vbCrLf &
                "            T.NewEligibleForBonus AS EmployeeMovementBonusEligibility_NewEligibleForBonus, " & vbCrLf &
                "            T.StartDate AS EmployeeMovementBonusEligibility_StartDate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovementBonusEligibilities AS T" & vbCrLf &
                "    ) AS T1")
            ' Every row of the store set yields one entity, because the inner query has no WHERE
            ' clause; an empty store set gives an empty entity set.
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementContractMaritalStates view, a five-column projection keyed
        ''' like the bonus view by ClusterCode and MovementID.
        ''' </summary>
        Private Function GetView450() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' OldContractMaritalStateCode and NewContractMaritalStateCode are carried straight
            ' through under prefixed aliases with no conversion. The constructor receives exactly
            ' the values stored in those columns, including nulls, in the order ClusterCode,
            ' MovementID, old code, new code, StartDate.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeMovementContractMaritalStates", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovementContractMaritalStates" & vbCrLf &
                "        [BayanModel.EmployeeMovementContractMaritalState](T1.EmployeeMovementContractMaritalState_ClusterCode, T1.EmployeeMovementContractMaritalState_MovementID, T1.EmployeeMovementContractMaritalState_OldContractMaritalStateCode, T1.EmployeeMovementContractMaritalState_NewContractMaritalStateCode, T1.EmployeeMovementContractMaritalState_StartDate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovementContractMaritalState_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovementContractMaritalState_MovementID, " & vbCrLf &
                "            T.OldContractMaritalStateCode AS EmployeeMovementContractMaritalState_OldContractMaritalStateCode, " & vbCrLf &
                "            T.NewContractMaritalStateCode AS EmployeeMovementContractMaritalState_NewContractMaritalStateCode, " & vbCrLf &
                "            T.StartDate AS EmployeeMovementContractMaritalState_StartDate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovementContractMaritalStates AS T" & vbCrLf &
                "    ) AS T1")
            ' The pair is returned as built, and the method keeps no state between calls.
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementDependantTicketEntitlements view, the only view here that
        ''' carries both EmployeeNumber and DependantNumber alongside the movement identifiers.
        ''' </summary>
        Private Function GetView451() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Eight columns pass through in store order. ClusterCode, MovementID, PropertyCode,
            ' EmployeeNumber and DependantNumber come first, then Old and
            ' NewMonthsPerTicketEntitlement, then StartDate. The dependant and employee numbers
            ' are adjacent, so an accidental swap would still parse but would exchange the two
            ' values on every constructed entity.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeMovementDependantTicketEntitlements", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovementDependantTicketEntitlements" & vbCrLf &
                "        [BayanModel.EmployeeMovementDependantTicketEntitlement](T1.EmployeeMovementDependantTicketEntitlement_ClusterCode, T1.EmployeeMovementDependantTicketEntitlement_MovementID, T1.EmployeeMovementDependantTicketEntitlement_PropertyCode, T1.EmployeeMovementDependantTicketEntitlement_EmployeeNumber, T1.EmployeeMovementDependantTicketEntitlement_DependantNumber, T1.EmployeeMovementDependantTicketEntitlement_OldMonthsPerTicketEntitlement, T1.EmployeeMovementDependantTicketEntitlement_NewMonthsPerTicketEntitlement, T1.EmployeeMovementDependantTicketEntitlement_StartDate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovementDependantTicketEntitlement_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovementDependantTicketEntitlement_MovementID, " & vbCrLf &
                "            T.PropertyCode AS EmployeeMovementDependantTicketEntitlement_PropertyCode, " & vbCrLf &
                "            T.EmployeeNumber AS EmployeeMovementDependantTicketEntitlement_EmployeeNumber, " & vbCrLf &
                "            T.DependantNumber AS EmployeeMovementDependantTicketEntitlement_DependantNumber, " & vbCrLf &
                "            T.OldMonthsPerTicketEntitlement AS EmployeeMovementDependantTicketEntitlement_OldMonthsPerTicketEntitlement, " & vbCrLf &
                "            T.NewMonthsPerTicketEntitlement AS EmployeeMovementDependantTicketEntitlement_NewMonthsPerTicketEntitlement, " & vbCrLf &
                "            T.StartDate AS EmployeeMovementDependantTicketEntitlement_StartDate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovementDependantTicketEntitlements AS T" & vbCrLf &
                "    ) AS T1")
            ' Like the other methods, this returns the pair without touching any field of the
            ' class.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the EmployeeMovementIncreases set, whose entity type is named
        ''' EmployeeMovementIncreas; the type name and set name differ and must each be used exactly
        ''' as written.
        ''' </summary>
        Private Function GetView452() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Aliases use the type name as prefix, so every alias starts with
            ' EmployeeMovementIncreas_, not the set name. For one row, OldBasicSalary,
            ' IncreaseAmount and NewBasicSalary become the third, fourth and fifth constructor
            ' arguments. The query copies each of these three columns as stored and does not
            ' compute any of them from the others.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeMovementIncreases", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovementIncreases" & vbCrLf &
                "        [BayanModel.EmployeeMovementIncreas](T1.EmployeeMovementIncreas_ClusterCode, T1.EmployeeMovementIncreas_MovementID, T1.EmployeeMovementIncreas_OldBasicSalary, T1.EmployeeMovementIncreas_IncreaseAmount, T1.EmployeeMovementIncreas_NewBasicSalary, T1.EmployeeMovementIncreas_StartDate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovementIncreas_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovementIncreas_MovementID, " & vbCrLf &
                "            T.OldBasicSalary AS EmployeeMovementIncreas_OldBasicSalary, " & vbCrLf &
                "            T.IncreaseAmount AS EmployeeMovementIncreas_IncreaseAmount, " & vbCrLf &
                "            T.NewBasicSalary AS EmployeeMovementIncreas_NewBasicSalary, " & vbCrLf &
                "            T.StartDate AS EmployeeMovementIncreas_StartDate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovementIncreases AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the key/text pair for the salary increase set.
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementOvertimeEligibilities view, seven columns over its store set.
        ''' </summary>
        Private Function GetView453() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' StartDate is the fifth column here, placed before the Old and New
            ' OvertimeCompensationMethodID columns rather than last. The constructor follows the
            ' same order, so the two method IDs are the sixth and seventh arguments. Moving
            ' StartDate to the end in one list only would misalign three properties.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeMovementOvertimeEligibilities", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovementOvertimeEligibilities" & vbCrLf &
                "        [BayanModel.EmployeeMovementOvertimeEligibility](T1.EmployeeMovementOvertimeEligibility_ClusterCode, T1.EmployeeMovementOvertimeEligibility_MovementID, T1.EmployeeMovementOvertimeEligibility_OldEligibleForOvertime, T1.EmployeeMovementOvertimeEligibility_NewEligibleForOvertime, T1.EmployeeMovementOvertimeEligibility_StartDate, T1.EmployeeMovementOvertimeEligibility_OldOvertimeCompensationMethodID, T1.EmployeeMovementOvertimeEligibility_NewOvertimeCompensationMethodID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovementOvertimeEligibility_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovementOvertimeEligibility_MovementID, " & vbCrLf &
                "            T.OldEligibleForOvertime AS EmployeeMovementOvertimeEligibility_OldEligibleForOvertime, " & vbCrLf &
                "            T.NewEligibleForOvertime AS EmployeeMovementOvertimeEligibility_NewEligibleForOvertime, " & vbCrLf &
                "            T.StartDate AS EmployeeMovementOvertimeEligibility_StartDate, " & vbCrLf &
                "            T.OldOvertimeCompensationMethodID AS EmployeeMovementOvertimeEligibility_OldOvertimeCompensationMethodID, " & vbCrLf &
                "            T.NewOvertimeCompensationMethodID AS EmployeeMovementOvertimeEligibility_NewOvertimeCompensationMethodID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovementOvertimeEligibilities AS T" & vbCrLf &
                "    ) AS T1")
            ' The returned text is the only description of this mapping in the class; changing a
            ' column name in the store set needs a matching change in this literal.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for EmployeeMovements, the set whose rows carry the movement header
        ''' fields shared by the detail views above through ClusterCode and MovementID.
        ''' </summary>
        Private Function GetView454() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Twelve columns map one-to-one. They run from ClusterCode and MovementID through
            ' EmployeeNumber, MovementDate and MovementReasonCode to ReferenceNumber,
            ' MovementDocument, MovementDocumentType, Posted, PayMonth and WFRequestID.
            ' MovementDocument and MovementDocumentType are read as whole column values, so the
            ' document content travels with every entity this query materialises.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeMovements", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovements" & vbCrLf &
                "        [BayanModel.EmployeeMovement](T1.EmployeeMovement_ClusterCode, T1.EmployeeMovement_MovementID, T1.EmployeeMovement_PropertyCode, T1.EmployeeMovement_EmployeeNumber, T1.EmployeeMovement_MovementDate, T1.EmployeeMovement_MovementReasonCode, T1.EmployeeMovement_ReferenceNumber, T1.EmployeeMovement_MovementDocument, T1.EmployeeMovement_MovementDocumentType, T1.EmployeeMovement_Posted, T1.EmployeeMovement_PayMonth, T1.EmployeeMovement_WFRequestID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovement_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovement_MovementID, " & vbCrLf &
                "            T.PropertyCode AS EmployeeMovement_PropertyCode, " & vbCrLf &
                "            T.EmployeeNumber AS EmployeeMovement_EmployeeNumber, " & vbCrLf &
                "            T.MovementDate AS EmployeeMovement_MovementDate, " & vbCrLf &
                "            T.MovementReasonCode AS EmployeeMovement_MovementReasonCode, " & vbCrLf &
                "            T.ReferenceNumber AS EmployeeMovement_ReferenceNumber, " & vbCrLf &
                "            T.MovementDocument AS EmployeeMovement_MovementDocument, " & vbCrLf &
                "            T.MovementDocumentType AS EmployeeMovement_MovementDocumentType, " & vbCrLf &
                "            T.Posted AS EmployeeMovement_Posted, " & vbCrLf &
                "            T.PayMonth AS EmployeeMovement_PayMonth, " & vbCrLf &
                "            T.WFRequestID AS EmployeeMovement_WFRequestID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovements AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the movement header view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementServiceCharges view, nine columns of old and new service
        ''' charge values plus keys and StartDate.
        ''' </summary>
        Private Function GetView455() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The six value columns come in old/new pairs: points, fixed amount, then amount,
            ' giving constructor positions three to eight. For example, OldFixedSCAmount is
            ' argument five and NewFixedSCAmount argument six. StartDate closes the list as
            ' argument nine. Each pair must stay in the same order in both lists.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeMovementServiceCharges", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovementServiceCharges" & vbCrLf &
                "        [BayanModel.EmployeeMovementServiceCharge](T1.EmployeeMovementServiceCharge_ClusterCode, T1.EmployeeMovementServiceCharge_MovementID, T1.EmployeeMovementServiceCharge_OldSCPoints, T1.EmployeeMovementServiceCharge_NewSCPoints, T1.EmployeeMovementServiceCharge_OldFixedSCAmount, T1.EmployeeMovementServiceCharge_NewFixedSCAmount, T1.EmployeeMovementServiceCharge_OldSCAmount, T1.EmployeeMovementServiceCharge_NewSCAmount, T1.EmployeeMovementServiceCharge_StartDate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovementServiceCharge_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovementServiceCharge_MovementID, " & vbCrLf &
                "            T.OldSCPoints AS EmployeeMovementServiceCharge_OldSCPoints, " & vbCrLf &
                "            T.NewSCPoints AS EmployeeMovementServiceCharge_NewSCPoints, " & vbCrLf &
                "            T.OldFixedSCAmount AS EmployeeMovementServiceCharge_OldFixedSCAmount, " & vbCrLf &
                "            T.NewFixedSCAmount AS EmployeeMovementServiceCharge_NewFixedSCAmount, " & vbCrLf &
                "            T.OldSCAmount AS EmployeeMovementServiceCharge_OldSCAmount, " & vbCrLf &
                "            T.NewSCAmount AS EmployeeMovementServiceCharge_NewSCAmount, " & vbCrLf &
                "            T.StartDate AS EmployeeMovementServiceCharge_StartDate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovementServiceCharges AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the service charge view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementTicketEntitlements view, the widest of the movement detail
        ''' views at twelve columns.
        ''' </summary>
        Private Function GetView456() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' After ClusterCode, MovementID and PropertyCode come four old/new pairs:
            ' TicketEntitlement, MonthsPerTicketEntitlement, TicketClassCode and TicketSectorCode.
            ' StartDate follows them. Traced by position, OldTicketClassCode is argument eight and
            ' NewTicketSectorCode argument eleven. Unlike the dependant ticket view, this one has
            ' no EmployeeNumber or DependantNumber column.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeMovementTicketEntitlements", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeMovementTicketEntitlements" & vbCrLf &
                "        [BayanModel.EmployeeMovementTicketEntitlement](T1.EmployeeMovementTicketEntitlement_ClusterCode, T1.EmployeeMovementTicketEntitlement_MovementID, T1.EmployeeMovementTicketEntitlement_PropertyCode, T1.EmployeeMovementTicketEntitlement_OldTicketEntitlement, T1.EmployeeMovementTicketEntitlement_NewTicketEntitlement, T1.EmployeeMovementTicketEntitlement_OldMonthsPerTicketEntitlement, T1.EmployeeMovementTicketEntitlement_NewMonthsPerTicketEntitlement, T1.EmployeeMovementTicketEntitlement_OldTicketClassCode, T1.EmployeeMovementTicketEntitlement_NewTicketClassCode, T1.EmployeeMovementTicketEntitlement_OldTicketSectorCode, T1.EmployeeMovementTicketEntitlement_NewTicketSectorCode, T1.EmployeeMovementTicketEntitlement_StartDate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeMovementTicketEntitlement_ClusterCode, " & vbCrLf &
                "            T.MovementID AS EmployeeMovementTicketEntitlement_MovementID, " & vbCrLf &
                "            T.PropertyCode AS EmployeeMovementTicketEntitlement_PropertyCode, " & vbCrLf &
                "            T.OldTicketEntitlement AS EmployeeMovementTicketEntitlement_OldTicketEntitlement, " & vbCrLf &
                "            T.NewTicketEntitlement AS EmployeeMovementTicketEntitlement_NewTicketEntitlement, " & vbCrLf &
                "            T.OldMonthsPerTicketEntitlement AS EmployeeMovementTicketEntitlement_OldMonthsPerTicketEntitlement, " & vbCrLf &
                "            T.NewMonthsPerTicketEntitlement AS EmployeeMovementTicketEntitlement_NewMonthsPerTicketEntitlement, " & vbCrLf &
                "            T.OldTicketClassCode AS EmployeeMovementTicketEntitlement_OldTicketClassCode, " & vbCrLf &
                "            T.NewTicketClassCode AS EmployeeMovementTicketEntitlement_NewTicketClassCode, " & vbCrLf &
                "            T.OldTicketSectorCode AS EmployeeMovementTicketEntitlement_OldTicketSectorCode, " & vbCrLf &
                "            T.NewTicketSectorCode AS EmployeeMovementTicketEntitlement_NewTicketSectorCode, " & vbCrLf &
                "            T.StartDate AS EmployeeMovementTicketEntitlement_StartDate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.EmployeeMovementTicketEntitlements AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the ticket entitlement view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the MovementReasons view, a four-column lookup set keyed by ClusterCode and
        ''' MovementReasonCode.
        ''' </summary>
        Private Function GetView457() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' MovementReasonName and MovementReasonNameAlternate are passed through as separate
            ' properties in that order. A query on this set returns both names for every row, with
            ' no choice between them made here.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MovementReasons", vbCrLf &
                "    SELECT VALUE -- Constructing MovementReasons" & vbCrLf &
                "        [BayanModel.MovementReason](T1.MovementReason_ClusterCode, T1.MovementReason_MovementReasonCode, T1.MovementReason_MovementReasonName, T1.MovementReason_MovementReasonNameAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MovementReason_ClusterCode, " & vbCrLf &
                "            T.MovementReasonCode AS MovementReason_MovementReasonCode, " & vbCrLf &
                "            T.MovementReasonName AS MovementReason_MovementReasonName, " & vbCrLf &
                "            T.MovementReasonNameAlternate AS MovementReason_MovementReasonNameAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.MovementReasons AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the movement reason view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the PayrollMonths view, a twenty-column projection keyed by ClusterCode,
        ''' PropertyCode and PayMonth.
        ''' </summary>
        Private Function GetView458() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The columns keep store order. They begin with the key columns and the FirstDate,
            ' LastDate, StartDate and EndDate dates. Next come the three day counts, SCRate and
            ' SCAmount, then the trial, posting and journal audit columns, and finally
            ' PayrollCalculated. No value is computed in the query: MonthCalendarDays, for
            ' instance, is read as stored rather than derived from FirstDate and LastDate.
            ' PayrollCalculated is argument twenty.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.PayrollMonths", vbCrLf &
                "    SELECT VALUE -- Constructing PayrollMonths" & vbCrLf &
                "        [BayanModel.PayrollMonth](T1.PayrollMonth_ClusterCode, T1.PayrollMonth_PropertyCode, T1.PayrollMonth_PayMonth, T1.PayrollMonth_FirstDate, T1.PayrollMonth_LastDate, T1.PayrollMonth_StartDate, T1.PayrollMonth_EndDate, T1.PayrollMonth_MonthCalendarDays, T1.PayrollMonth_MonthPayrollDays, T1.PayrollMonth_MonthVacationDays, T1.PayrollMonth_SCRate, T1.PayrollMonth_SCAmount, T1.PayrollMonth_LastTrialDate, T1.PayrollMonth_LastTrialBy, T1.PayrollMonth_Posted, T1.PayrollMonth_PostedOn, T1.PayrollMonth_PostedBy, T1.PayrollMonth_LastJVDate, T1.PayrollMonth_LastJVBy, T1.PayrollMonth_PayrollCalculated)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS PayrollMonth_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS PayrollMonth_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS PayrollMonth_PayMonth, " & vbCrLf &
                "            T.FirstDate AS PayrollMonth_FirstDate, " & vbCrLf &
                "            T.LastDate AS PayrollMonth_LastDate, " & vbCrLf &
                "            T.StartDate AS PayrollMonth_StartDate, " & vbCrLf &
                "            T.EndDate AS PayrollMonth_EndDate, " & vbCrLf &
                "            T.MonthCalendarDays AS PayrollMonth_MonthCalendarDays, " & vbCrLf &
                "            T.MonthPayrollDays AS PayrollMonth_MonthPayrollDays, " & vbCrLf &
                "            T.MonthVacationDays AS PayrollMonth_MonthVacationDays, " & vbCrLf &
                "            T.SCRate AS PayrollMonth_SCRate, " & vbCrLf &
                "            T.SCAmount AS PayrollMonth_SCAmount, " & vbCrLf &
                "            T.LastTrialDate AS PayrollMonth_LastTrialDate, " & vbCrLf &
                "            T.LastTrialBy AS PayrollMonth_LastTrialBy, " & vbCrLf &
                "            T.Posted AS PayrollMonth_Posted, " & vbCrLf &
                "            T.PostedOn AS PayrollMonth_PostedOn, " & vbCrLf &
                "            T.PostedBy AS PayrollMonth_PostedBy, " & vbCrLf &
                "            T.LastJVDate AS PayrollMonth_LastJVDate, " & vbCrLf &
                "            T.LastJVBy AS PayrollMonth_LastJVBy, " & vbCrLf &
                "            T.PayrollCalculated AS PayrollMonth_PayrollCalculated, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.PayrollMonths AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the payroll month view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the TKRecords view, eighteen columns per record, keyed by ClusterCode,
        ''' PropertyCode, EmployeeNumber and the record columns.
        ''' </summary>
        Private Function GetView459() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' StartDate, EndDate and HoursCount are independent columns here, so HoursCount is not
            ' recomputed from the two dates. StartDeviceNumber and EndDeviceNumber, Closed and
            ' AutoClosed, and the created/modified audit pairs each keep their adjacent positions.
            ' LeaveLatencyCode is the last constructor argument, number eighteen.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.TKRecords", vbCrLf &
                "    SELECT VALUE -- Constructing TKRecords" & vbCrLf &
                "        [BayanModel.TKRecord](T1.TKRecord_ClusterCode, T1.TKRecord_PropertyCode, T1.TKRecord_EmployeeNumber, T1.TKRecord_TransTypeCode, T1.TKRecord_StartDate, T1.TKRecord_EndDate, T1.TKRecord_HoursCount, T1.TKRecord_VacationTypeCode, T1.TKRecord_StartDeviceNumber, T1.TKRecord_EndDeviceNumber, T1.TKRecord_TKNotes, T1.TKRecord_Closed, T1.TKRecord_AutoClosed, T1.TKRecord_CreatedBy, T1.TKRecord_CreatedOn, T1.TKRecord_LastModifiedBy, T1.TKRecord_LastModifiedOn, T1.TKRecord_LeaveLatencyCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS TKRecord_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS TKRecord_PropertyCode, " & vbCrLf &
                "            T.EmployeeNumber AS TKRecord_EmployeeNumber, " & vbCrLf &
                "            T.TransTypeCode AS TKRecord_TransTypeCode, " & vbCrLf &
                "            T.StartDate AS TKRecord_StartDate, " & vbCrLf &
                "            T.EndDate AS TKRecord_EndDate, " & vbCrLf &
                "            T.HoursCount AS TKRecord_HoursCount, " & vbCrLf &
                "            T.VacationTypeCode AS TKRecord_VacationTypeCode, " & vbCrLf &
                "            T.StartDeviceNumber AS TKRecord_StartDeviceNumber, " & vbCrLf &
                "            T.EndDeviceNumber AS TKRecord_EndDeviceNumber, " & vbCrLf &
                "            T.TKNotes AS TKRecord_TKNotes, " & vbCrLf &
                "            T.Closed AS TKRecord_Closed, " & vbCrLf &
                "            T.AutoClosed AS TKRecord_AutoClosed, " & vbCrLf &
                "            T.CreatedBy AS TKRecord_CreatedBy, " & vbCrLf &
                "            T.CreatedOn AS TKRecord_CreatedOn, " & vbCrLf &
                "            T.LastModifiedBy AS TKRecord_LastModifiedBy, " & vbCrLf &
                "            T.LastModifiedOn AS TKRecord_LastModifiedOn, " & vbCrLf &
                "            T.LeaveLatencyCode AS TKRecord_LeaveLatencyCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.TKRecords AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the TKRecords view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the TKDailySheets entity set. Its store set is named TKDailySheet in
        ''' the singular, so the key and the FROM clause intentionally carry different names.
        ''' </summary>
        Private Function GetView460() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' This is the widest mapping in the class at thirty-five columns. Many are hour
            ' measures: ScheduledHours, TKHours, ApprovedHours, OTHours, DeductedHours, the late,
            ' early, skip, extended and extra hours, TotalLeaveHours, and pre-shift and post-shift
            ' hours. Each is read as stored with no arithmetic between them. Because so many
            ' neighbouring columns share a numeric type, a positional slip would still parse. Keep
            ' the alias list and the constructor list strictly parallel; for example,
            ' LateArrivalHours is argument eighteen in both.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.TKDailySheets", vbCrLf &
                "    SELECT VALUE -- Constructing TKDailySheets" & vbCrLf &
                "        [BayanModel.TKDailySheet](T1.TKDailySheet_ClusterCode, T1.TKDailySheet_PropertyCode, T1.TKDailySheet_EmployeeNumber, T1.TKDailySheet_TKDate, T1.TKDailySheet_ShiftCode, T1.TKDailySheet_VacationTypeCode, T1.TKDailySheet_ScheduledHours, T1.TKDailySheet_TKHours, T1.TKDailySheet_ApprovedHours, T1.TKDailySheet_ApprovedBy, T1.TKDailySheet_ApprovedOn, T1.TKDailySheet_OTHours, T1.TKDailySheet_DeductedHours, T1.TKDailySheet_OTPosted, T1.TKDailySheet_OTPostingID, T1.TKDailySheet_Posted, T1.TKDailySheet_TKPostingID, T1.TKDailySheet_LateArrivalHours, T1.TKDailySheet_SkipHours, T1.TKDailySheet_EarlyDepartureHours, T1.TKDailySheet_EarlyArrivalHours, T1.TKDailySheet_ExtendedHours, T1.TKDailySheet_LateDepartureHours, T1.TKDailySheet_Comments, T1.TKDailySheet_ScheduledVacationTypeCode, T1.TKDailySheet_ExtraHours, T1.TKDailySheet_Approved, T1.TKDailySheet_ArrivalTime, T1.TKDailySheet_DepartureTime, T1.TKDailySheet_TotalLeaveHours, T1.TKDailySheet_PreshiftHours, T1.TKDailySheet_PostshiftHours, T1.TKDailySheet_VacationAddedByHR, T1.TKDailySheet_LastModifiedBy, T1.TKDailySheet_LastModifiedOn)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS TKDailySheet_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS TKDailySheet_PropertyCode, " & vbCrLf &
                "            T.EmployeeNumber AS TKDailySheet_EmployeeNumber, " & vbCrLf &
                "            T.TKDate AS TKDailySheet_TKDate, " & vbCrLf &
                "            T.ShiftCode AS TKDailySheet_ShiftCode, " & vbCrLf &
                "            T.VacationTypeCode AS TKDailySheet_VacationTypeCode, " & vbCrLf &
                "            T.ScheduledHours AS TKDailySheet_ScheduledHours, " & vbCrLf &
                "            T.TKHours AS TKDailySheet_TKHours, " & vbCrLf &
                "            T.ApprovedHours AS TKDailySheet_ApprovedHours, " & vbCrLf &
                "            T.ApprovedBy AS TKDailySheet_ApprovedBy, " & vbCrLf &
                "            T.ApprovedOn AS TKDailySheet_ApprovedOn, " & vbCrLf &
                "            T.OTHours AS TKDailySheet_OTHours, " & vbCrLf &
                "            T.DeductedHours AS TKDailySheet_DeductedHours, " & vbCrLf &
                "            T.OTPosted AS TKDailySheet_OTPosted, " & vbCrLf &
                "            T.OTPostingID AS TKDailySheet_OTPostingID, " & vbCrLf &
                "            T.Posted AS TKDailySheet_Posted, " & vbCrLf &
                "            T.TKPostingID AS TKDailySheet_TKPostingID, " & vbCrLf &
                "            T.LateArrivalHours AS TKDailySheet_LateArrivalHours, " & vbCrLf &
                "            T.SkipHours AS TKDailySheet_SkipHours, " & vbCrLf &
                "            T.EarlyDepartureHours AS TKDailySheet_EarlyDepartureHours, " & vbCrLf &
                "            T.EarlyArrivalHours AS TKDailySheet_EarlyArrivalHours, " & vbCrLf &
                "            T.ExtendedHours AS TKDailySheet_ExtendedHours, " & vbCrLf &
                "            T.LateDepartureHours AS TKDailySheet_LateDepartureHours, " & vbCrLf &
                "            T.Comments AS TKDailySheet_Comments, " & vbCrLf &
                "            T.ScheduledVacationTypeCode AS TKDailySheet_ScheduledVacationTypeCode, " & vbCrLf &
                "            T.ExtraHours AS TKDailySheet_ExtraHours, " & vbCrLf &
                "            T.Approved AS TKDailySheet_Approved, " & vbCrLf &
                "            T.ArrivalTime AS TKDailySheet_ArrivalTime, " & vbCrLf &
                "            T.DepartureTime AS TKDailySheet_DepartureTime, " & vbCrLf &
                "            T.TotalLeaveHours AS TKDailySheet_TotalLeaveHours, " & vbCrLf &
                "            T.PreshiftHours AS TKDailySheet_PreshiftHours, " & vbCrLf &
                "            T.PostshiftHours AS TKDailySheet_PostshiftHours, " & vbCrLf &
                "            T.VacationAddedByHR AS TKDailySheet_VacationAddedByHR, " & vbCrLf &
                "            T.LastModifiedBy AS TKDailySheet_LastModifiedBy, " & vbCrLf &
                "            T.LastModifiedOn AS TKDailySheet_LastModifiedOn, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.TKDailySheet AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the daily sheet view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the MonthlyLatencies view, eleven columns keyed by ClusterCode, PropertyCode,
        ''' PayMonth and EmployeeNumber.
        ''' </summary>
        Private Function GetView461() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' LateArrivalHours, EarlyDepartureHours, SkipHours and DeductedHours are read as
            ' stored monthly values, not aggregated here from the daily sheet view above; the
            ' query touches only the MonthlyLatencies store set. ApprovedBy, ApprovedOn and
            ' Approved close the list as arguments nine to eleven.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MonthlyLatencies", vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyLatencies" & vbCrLf &
                "        [BayanModel.MonthlyLatency](T1.MonthlyLatency_ClusterCode, T1.MonthlyLatency_PropertyCode, T1.MonthlyLatency_PayMonth, T1.MonthlyLatency_EmployeeNumber, T1.MonthlyLatency_LateArrivalHours, T1.MonthlyLatency_EarlyDepartureHours, T1.MonthlyLatency_SkipHours, T1.MonthlyLatency_DeductedHours, T1.MonthlyLatency_ApprovedBy, T1.MonthlyLatency_ApprovedOn, T1.MonthlyLatency_Approved)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyLatency_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyLatency_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyLatency_PayMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyLatency_EmployeeNumber, " & vbCrLf &
                "            T.LateArrivalHours AS MonthlyLatency_LateArrivalHours, " & vbCrLf &
                "            T.EarlyDepartureHours AS MonthlyLatency_EarlyDepartureHours, " & vbCrLf &
                "            T.SkipHours AS MonthlyLatency_SkipHours, " & vbCrLf &
                "            T.DeductedHours AS MonthlyLatency_DeductedHours, " & vbCrLf &
                "            T.ApprovedBy AS MonthlyLatency_ApprovedBy, " & vbCrLf &
                "            T.ApprovedOn AS MonthlyLatency_ApprovedOn, " & vbCrLf &
                "            T.Approved AS MonthlyLatency_Approved, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanModelStoreContainer.MonthlyLatencies AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the monthly latency view pair, the last of the fourteen views built in this
            ' class.
            Return result
        End Function

    End Class

End Namespace
