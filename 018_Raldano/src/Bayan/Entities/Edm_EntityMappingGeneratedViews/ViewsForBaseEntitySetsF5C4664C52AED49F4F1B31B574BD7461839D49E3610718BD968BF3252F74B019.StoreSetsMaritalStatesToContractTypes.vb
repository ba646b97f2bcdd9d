' Supplies Entity Framework mapping views as fixed Entity SQL text. Each private GetView method
' returns a pair: the key names a store entity set in BayanModelStoreContainer, and the value is a
' query that builds that set's rows from the conceptual set of the same name in BayanEntities.
' Every query here reads one conceptual set and copies each property under a prefixed alias in an
' inner SELECT. It then passes those aliases by position to the store type's constructor, with no
' filter, join or computed value. The methods share no state, build a fresh pair on each call and
' need no call order; being Private, they are reachable only from inside this EntityViewContainer
' subclass.
Option Strict Off
Option Explicit On

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits Global.System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Describes the store set MaritalStates with six values per row: ClusterCode,
        ''' MaritalStateCode, and four names split into M and F forms and their alternates. For
        ''' example, an entity with ClusterCode 1 and MaritalStateCode 2 becomes exactly one store
        ''' row carrying 1 and 2 and the same four names. Nothing is filtered, so an empty
        ''' conceptual set gives an empty store set.
        ''' </summary>
        Private Function GetView232() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key half of the pair is the container-qualified store set being described. The
            ' value half is Entity SQL whose result must be of that set's element type, here
            ' [BayanModel.Store.MaritalStates].
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' The literal spans several lines on purpose. Text after -- is an Entity SQL comment
            ' that runs to the end of its line, so the line break after Constructing MaritalStates
            ' is what keeps the rest of the query live. Folding this string onto one line would
            ' comment out everything after the comment marker.
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.MaritalStates", "
    SELECT VALUE -- Constructing MaritalStates
        [BayanModel.Store.MaritalStates](T1.MaritalStates_ClusterCode, T1.MaritalStates_MaritalStateCode, T1.MaritalStates_MaritalStateNameM, T1.MaritalStates_MaritalStateNameF, T1.MaritalStates_MaritalStateNameAlternateM, T1.MaritalStates_MaritalStateNameAlternateF)
    FROM (
        SELECT 
            T.ClusterCode AS MaritalStates_ClusterCode, 
            T.MaritalStateCode AS MaritalStates_MaritalStateCode, 
            T.MaritalStateNameM AS MaritalStates_MaritalStateNameM, 
            T.MaritalStateNameF AS MaritalStates_MaritalStateNameF, 
            T.MaritalStateNameAlternateM AS MaritalStates_MaritalStateNameAlternateM, 
            T.MaritalStateNameAlternateF AS MaritalStates_MaritalStateNameAlternateF, 
            True AS _from0
        FROM BayanEntities.MaritalStates AS T
    ) AS T1")
            ' Each call builds a new pair from the same constant text, so repeated calls yield
            ' equal keys and equal query strings.
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes the store set MonthDaysModes from four conceptual properties: ClusterCode,
        ''' MonthDaysModeCode, MonthDaysModeName and MonthDaysModeNameAlternate, one store row per
        ''' entity.
        ''' </summary>
        Private Function GetView233() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' Arguments to [BayanModel.Store.MonthDaysModes] are matched by position, not by
            ' alias, so their order has to follow the property order of that store type. Swapping
            ' MonthDaysModeName and MonthDaysModeNameAlternate would still parse, because both are
            ' passed the same way, but each value would land in the other column.
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthDaysModes", "
    SELECT VALUE -- Constructing MonthDaysModes
        [BayanModel.Store.MonthDaysModes](T1.MonthDaysModes_ClusterCode, T1.MonthDaysModes_MonthDaysModeCode, T1.MonthDaysModes_MonthDaysModeName, T1.MonthDaysModes_MonthDaysModeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS MonthDaysModes_ClusterCode, 
            T.MonthDaysModeCode AS MonthDaysModes_MonthDaysModeCode, 
            T.MonthDaysModeName AS MonthDaysModes_MonthDaysModeName, 
            T.MonthDaysModeNameAlternate AS MonthDaysModes_MonthDaysModeNameAlternate, 
            True AS _from0
        FROM BayanEntities.MonthDaysModes AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes PayrollCalculationModes. Its identifier column is CalculationModeID rather
        ''' than a Code column, and it is copied straight across with ClusterCode and the two name
        ''' columns.
        ''' </summary>
        Private Function GetView234() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' Every inner alias is prefixed with the set name, as in
            ' PayrollCalculationModes_CalculationModeID, and the outer constructor refers to
            ' exactly those aliases through T1. Renaming an alias in one place without the other
            ' makes the query fail to resolve that column.
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.PayrollCalculationModes", "
    SELECT VALUE -- Constructing PayrollCalculationModes
        [BayanModel.Store.PayrollCalculationModes](T1.PayrollCalculationModes_ClusterCode, T1.PayrollCalculationModes_CalculationModeID, T1.PayrollCalculationModes_CalculationModeName, T1.PayrollCalculationModes_CalculationModeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS PayrollCalculationModes_ClusterCode, 
            T.CalculationModeID AS PayrollCalculationModes_CalculationModeID, 
            T.CalculationModeName AS PayrollCalculationModes_CalculationModeName, 
            T.CalculationModeNameAlternate AS PayrollCalculationModes_CalculationModeNameAlternate, 
            True AS _from0
        FROM BayanEntities.PayrollCalculationModes AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes PropertySignificantAllowances as four copied columns: ClusterCode,
        ''' PropertyCode, AllowanceKey and AllowanceCode. AllowanceKey also appears as a column of
        ''' SignificantAllowances in GetView237, but this query joins nothing, so each row is taken
        ''' from its own entity alone.
        ''' </summary>
        Private Function GetView235() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' Four select items feed four constructor arguments. If the store type gains or loses
            ' a property, both the inner SELECT and the constructor list must change together,
            ' with the new argument placed at the property's position.
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.PropertySignificantAllowances", "
    SELECT VALUE -- Constructing PropertySignificantAllowances
        [BayanModel.Store.PropertySignificantAllowances](T1.PropertySignificantAllowances_ClusterCode, T1.PropertySignificantAllowances_PropertyCode, T1.PropertySignificantAllowances_AllowanceKey, T1.PropertySignificantAllowances_AllowanceCode)
    FROM (
        SELECT 
            T.ClusterCode AS PropertySignificantAllowances_ClusterCode, 
            T.PropertyCode AS PropertySignificantAllowances_PropertyCode, 
            T.AllowanceKey AS PropertySignificantAllowances_AllowanceKey, 
            T.AllowanceCode AS PropertySignificantAllowances_AllowanceCode, 
            True AS _from0
        FROM BayanEntities.PropertySignificantAllowances AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes PropertySignificantDeductions with the same shape as GetView234's neighbour
        ''' for allowances: ClusterCode, PropertyCode, DeductionKey and DeductionCode, each copied
        ''' unchanged from the conceptual entity.
        ''' </summary>
        Private Function GetView236() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.PropertySignificantDeductions", "
    SELECT VALUE -- Constructing PropertySignificantDeductions
        [BayanModel.Store.PropertySignificantDeductions](T1.PropertySignificantDeductions_ClusterCode, T1.PropertySignificantDeductions_PropertyCode, T1.PropertySignificantDeductions_DeductionKey, T1.PropertySignificantDeductions_DeductionCode)
    FROM (
        SELECT 
            T.ClusterCode AS PropertySignificantDeductions_ClusterCode, 
            T.PropertyCode AS PropertySignificantDeductions_PropertyCode, 
            T.DeductionKey AS PropertySignificantDeductions_DeductionKey, 
            T.DeductionCode AS PropertySignificantDeductions_DeductionCode, 
            True AS _from0
        FROM BayanEntities.PropertySignificantDeductions AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes SignificantAllowances from ClusterCode, AllowanceKey, AllowanceDescription and
        ''' AllowanceDescriptionAlternate. Only the column names differ from the other four-column
        ''' lookup views.
        ''' </summary>
        Private Function GetView237() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.SignificantAllowances", "
    SELECT VALUE -- Constructing SignificantAllowances
        [BayanModel.Store.SignificantAllowances](T1.SignificantAllowances_ClusterCode, T1.SignificantAllowances_AllowanceKey, T1.SignificantAllowances_AllowanceDescription, T1.SignificantAllowances_AllowanceDescriptionAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS SignificantAllowances_ClusterCode, 
            T.AllowanceKey AS SignificantAllowances_AllowanceKey, 
            T.AllowanceDescription AS SignificantAllowances_AllowanceDescription, 
            T.AllowanceDescriptionAlternate AS SignificantAllowances_AllowanceDescriptionAlternate, 
            True AS _from0
        FROM BayanEntities.SignificantAllowances AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes SignificantDeductions from ClusterCode, DeductionKey, DeductionDescription and
        ''' DeductionDescriptionAlternate, one store row per conceptual entity.
        ''' </summary>
        Private Function GetView238() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.SignificantDeductions", "
    SELECT VALUE -- Constructing SignificantDeductions
        [BayanModel.Store.SignificantDeductions](T1.SignificantDeductions_ClusterCode, T1.SignificantDeductions_DeductionKey, T1.SignificantDeductions_DeductionDescription, T1.SignificantDeductions_DeductionDescriptionAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS SignificantDeductions_ClusterCode, 
            T.DeductionKey AS SignificantDeductions_DeductionKey, 
            T.DeductionDescription AS SignificantDeductions_DeductionDescription, 
            T.DeductionDescriptionAlternate AS SignificantDeductions_DeductionDescriptionAlternate, 
            True AS _from0
        FROM BayanEntities.SignificantDeductions AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes Designations from ClusterCode, DesignationID, DesignationName and
        ''' DesignationNameAlternate. DesignationID is also a column name in WFRequestIndirectActors
        ''' in GetView247; the two views stay independent, and neither reads the other's set.
        ''' </summary>
        Private Function GetView239() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Designations", "
    SELECT VALUE -- Constructing Designations
        [BayanModel.Store.Designations](T1.Designations_ClusterCode, T1.Designations_DesignationID, T1.Designations_DesignationName, T1.Designations_DesignationNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS Designations_ClusterCode, 
            T.DesignationID AS Designations_DesignationID, 
            T.DesignationName AS Designations_DesignationName, 
            T.DesignationNameAlternate AS Designations_DesignationNameAlternate, 
            True AS _from0
        FROM BayanEntities.Designations AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes OvertimeCompensationMethods, copying CompensationMethodID together with its
        ''' two name columns and ClusterCode.
        ''' </summary>
        Private Function GetView240() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.OvertimeCompensationMethods", "
    SELECT VALUE -- Constructing OvertimeCompensationMethods
        [BayanModel.Store.OvertimeCompensationMethods](T1.OvertimeCompensationMethods_ClusterCode, T1.OvertimeCompensationMethods_CompensationMethodID, T1.OvertimeCompensationMethods_CompensationMethodName, T1.OvertimeCompensationMethods_CompensationMethodNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS OvertimeCompensationMethods_ClusterCode, 
            T.CompensationMethodID AS OvertimeCompensationMethods_CompensationMethodID, 
            T.CompensationMethodName AS OvertimeCompensationMethods_CompensationMethodName, 
            T.CompensationMethodNameAlternate AS OvertimeCompensationMethods_CompensationMethodNameAlternate, 
            True AS _from0
        FROM BayanEntities.OvertimeCompensationMethods AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes SystemCollectionTypes, copying CollectionTypeID, the two CollectionTypeName
        ''' columns and ClusterCode in that order.
        ''' </summary>
        Private Function GetView241() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemCollectionTypes", "
    SELECT VALUE -- Constructing SystemCollectionTypes
        [BayanModel.Store.SystemCollectionTypes](T1.SystemCollectionTypes_ClusterCode, T1.SystemCollectionTypes_CollectionTypeID, T1.SystemCollectionTypes_CollectionTypeName, T1.SystemCollectionTypes_CollectionTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionTypes_ClusterCode, 
            T.CollectionTypeID AS SystemCollectionTypes_CollectionTypeID, 
            T.CollectionTypeName AS SystemCollectionTypes_CollectionTypeName, 
            T.CollectionTypeNameAlternate AS SystemCollectionTypes_CollectionTypeNameAlternate, 
            True AS _from0
        FROM BayanEntities.SystemCollectionTypes AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes SystemCollectionWFRequestIndirectActors with three columns and no name or
        ''' description: ClusterCode, CollectionID and IndirectActorID. So its constructor takes
        ''' three arguments where most views here take four.
        ''' </summary>
        Private Function GetView242() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' The same column name IndirectActorID is used by WFRequestIndirectActors in
            ' GetView247, but the value is copied from this set's own entity and never looked up
            ' there.
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemCollectionWFRequestIndirectActors", "
    SELECT VALUE -- Constructing SystemCollectionWFRequestIndirectActors
        [BayanModel.Store.SystemCollectionWFRequestIndirectActors](T1.SystemCollectionWFRequestIndirectActors_ClusterCode, T1.SystemCollectionWFRequestIndirectActors_CollectionID, T1.SystemCollectionWFRequestIndirectActors_IndirectActorID)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionWFRequestIndirectActors_ClusterCode, 
            T.CollectionID AS SystemCollectionWFRequestIndirectActors_CollectionID, 
            T.IndirectActorID AS SystemCollectionWFRequestIndirectActors_IndirectActorID, 
            True AS _from0
        FROM BayanEntities.SystemCollectionWFRequestIndirectActors AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes SystemLanguages with five columns, including UICultureCode and RightToLeft.
        ''' Both are passed through as stored, with no culture lookup or conversion in the query.
        ''' </summary>
        Private Function GetView243() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' RightToLeft is the last argument, so the store type's final property receives it.
            ' Inserting a new column before it shifts every later argument unless the constructor
            ' list is updated in step.
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemLanguages", "
    SELECT VALUE -- Constructing SystemLanguages
        [BayanModel.Store.SystemLanguages](T1.SystemLanguages_ClusterCode, T1.SystemLanguages_LanguageCode, T1.SystemLanguages_LanguageName, T1.SystemLanguages_UICultureCode, T1.SystemLanguages_RightToLeft)
    FROM (
        SELECT 
            T.ClusterCode AS SystemLanguages_ClusterCode, 
            T.LanguageCode AS SystemLanguages_LanguageCode, 
            T.LanguageName AS SystemLanguages_LanguageName, 
            T.UICultureCode AS SystemLanguages_UICultureCode, 
            T.RightToLeft AS SystemLanguages_RightToLeft, 
            True AS _from0
        FROM BayanEntities.SystemLanguages AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes TKShiftModes from ClusterCode, ShiftModeCode, ShiftModeName and
        ''' ShiftModeNameAlternate.
        ''' </summary>
        Private Function GetView244() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TKShiftModes", "
    SELECT VALUE -- Constructing TKShiftModes
        [BayanModel.Store.TKShiftModes](T1.TKShiftModes_ClusterCode, T1.TKShiftModes_ShiftModeCode, T1.TKShiftModes_ShiftModeName, T1.TKShiftModes_ShiftModeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS TKShiftModes_ClusterCode, 
            T.ShiftModeCode AS TKShiftModes_ShiftModeCode, 
            T.ShiftModeName AS TKShiftModes_ShiftModeName, 
            T.ShiftModeNameAlternate AS TKShiftModes_ShiftModeNameAlternate, 
            True AS _from0
        FROM BayanEntities.TKShiftModes AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes VacationAdjustmentFlags from ClusterCode, AdjustmentFlag, FlagDescription and
        ''' Source. Source is copied as a plain column like the others.
        ''' </summary>
        Private Function GetView245() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.VacationAdjustmentFlags", "
    SELECT VALUE -- Constructing VacationAdjustmentFlags
        [BayanModel.Store.VacationAdjustmentFlags](T1.VacationAdjustmentFlags_ClusterCode, T1.VacationAdjustmentFlags_AdjustmentFlag, T1.VacationAdjustmentFlags_FlagDescription, T1.VacationAdjustmentFlags_Source)
    FROM (
        SELECT 
            T.ClusterCode AS VacationAdjustmentFlags_ClusterCode, 
            T.AdjustmentFlag AS VacationAdjustmentFlags_AdjustmentFlag, 
            T.FlagDescription AS VacationAdjustmentFlags_FlagDescription, 
            T.Source AS VacationAdjustmentFlags_Source, 
            True AS _from0
        FROM BayanEntities.VacationAdjustmentFlags AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes WFRequestEventTypes, copying EventTypeID, the two EventTypeName columns and
        ''' ClusterCode into the store row.
        ''' </summary>
        Private Function GetView246() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestEventTypes", "
    SELECT VALUE -- Constructing WFRequestEventTypes
        [BayanModel.Store.WFRequestEventTypes](T1.WFRequestEventTypes_ClusterCode, T1.WFRequestEventTypes_EventTypeID, T1.WFRequestEventTypes_EventTypeName, T1.WFRequestEventTypes_EventTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestEventTypes_ClusterCode, 
            T.EventTypeID AS WFRequestEventTypes_EventTypeID, 
            T.EventTypeName AS WFRequestEventTypes_EventTypeName, 
            T.EventTypeNameAlternate AS WFRequestEventTypes_EventTypeNameAlternate, 
            True AS _from0
        FROM BayanEntities.WFRequestEventTypes AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes WFRequestIndirectActors from ClusterCode, IndirectActorID, ActorID and
        ''' DesignationID. ActorID and DesignationID match column names in WFRequestActors
        ''' (GetView251) and Designations (GetView239), yet this query performs no join, so a store
        ''' row is produced even if no matching row exists in those sets.
        ''' </summary>
        Private Function GetView247() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' With four identifier columns and no text columns, a positional swap between two
            ' same-typed IDs would parse and silently exchange their meaning. That makes the
            ' argument order here as important as the column list.
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestIndirectActors", "
    SELECT VALUE -- Constructing WFRequestIndirectActors
        [BayanModel.Store.WFRequestIndirectActors](T1.WFRequestIndirectActors_ClusterCode, T1.WFRequestIndirectActors_IndirectActorID, T1.WFRequestIndirectActors_ActorID, T1.WFRequestIndirectActors_DesignationID)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestIndirectActors_ClusterCode, 
            T.IndirectActorID AS WFRequestIndirectActors_IndirectActorID, 
            T.ActorID AS WFRequestIndirectActors_ActorID, 
            T.DesignationID AS WFRequestIndirectActors_DesignationID, 
            True AS _from0
        FROM BayanEntities.WFRequestIndirectActors AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes WFRequestStates from ClusterCode, RequestStateCode, RequestStateName and
        ''' RequestStateNameAlternate.
        ''' </summary>
        Private Function GetView248() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestStates", "
    SELECT VALUE -- Constructing WFRequestStates
        [BayanModel.Store.WFRequestStates](T1.WFRequestStates_ClusterCode, T1.WFRequestStates_RequestStateCode, T1.WFRequestStates_RequestStateName, T1.WFRequestStates_RequestStateNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestStates_ClusterCode, 
            T.RequestStateCode AS WFRequestStates_RequestStateCode, 
            T.RequestStateName AS WFRequestStates_RequestStateName, 
            T.RequestStateNameAlternate AS WFRequestStates_RequestStateNameAlternate, 
            True AS _from0
        FROM BayanEntities.WFRequestStates AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes PaymentDurations from ClusterCode, PaymentDurationCode, PaymentDurationName
        ''' and PaymentDurationNameAlternate, each copied unchanged.
        ''' </summary>
        Private Function GetView249() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.PaymentDurations", "
    SELECT VALUE -- Constructing PaymentDurations
        [BayanModel.Store.PaymentDurations](T1.PaymentDurations_ClusterCode, T1.PaymentDurations_PaymentDurationCode, T1.PaymentDurations_PaymentDurationName, T1.PaymentDurations_PaymentDurationNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS PaymentDurations_ClusterCode, 
            T.PaymentDurationCode AS PaymentDurations_PaymentDurationCode, 
            T.PaymentDurationName AS PaymentDurations_PaymentDurationName, 
            T.PaymentDurationNameAlternate AS PaymentDurations_PaymentDurationNameAlternate, 
            True AS _from0
        FROM BayanEntities.PaymentDurations AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes TKErrors, where the text columns are TKErrorDescription and its alternate
        ''' rather than names. They are copied along with TKErrorCode and ClusterCode.
        ''' </summary>
        Private Function GetView250() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TKErrors", "
    SELECT VALUE -- Constructing TKErrors
        [BayanModel.Store.TKErrors](T1.TKErrors_ClusterCode, T1.TKErrors_TKErrorCode, T1.TKErrors_TKErrorDescription, T1.TKErrors_TKErrorDescriptionAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS TKErrors_ClusterCode, 
            T.TKErrorCode AS TKErrors_TKErrorCode, 
            T.TKErrorDescription AS TKErrors_TKErrorDescription, 
            T.TKErrorDescriptionAlternate AS TKErrors_TKErrorDescriptionAlternate, 
            True AS _from0
        FROM BayanEntities.TKErrors AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes WFRequestActors from ClusterCode, ActorID, ActorName and ActorNameAlternate.
        ''' This is the set whose ActorID column name GetView247 also carries.
        ''' </summary>
        Private Function GetView251() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestActors", "
    SELECT VALUE -- Constructing WFRequestActors
        [BayanModel.Store.WFRequestActors](T1.WFRequestActors_ClusterCode, T1.WFRequestActors_ActorID, T1.WFRequestActors_ActorName, T1.WFRequestActors_ActorNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestActors_ClusterCode, 
            T.ActorID AS WFRequestActors_ActorID, 
            T.ActorName AS WFRequestActors_ActorName, 
            T.ActorNameAlternate AS WFRequestActors_ActorNameAlternate, 
            True AS _from0
        FROM BayanEntities.WFRequestActors AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes EmployeeMovementDetails with three columns: ClusterCode, MovementID and
        ''' MovementTypeID. MovementTypeID shares its name with the identifier of MovementTypes in
        ''' GetView253, but is copied from this entity without a lookup.
        ''' </summary>
        Private Function GetView252() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovementDetails", "
    SELECT VALUE -- Constructing EmployeeMovementDetails
        [BayanModel.Store.EmployeeMovementDetails](T1.EmployeeMovementDetails_ClusterCode, T1.EmployeeMovementDetails_MovementID, T1.EmployeeMovementDetails_MovementTypeID)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeMovementDetails_ClusterCode, 
            T.MovementID AS EmployeeMovementDetails_MovementID, 
            T.MovementTypeID AS EmployeeMovementDetails_MovementTypeID, 
            True AS _from0
        FROM BayanEntities.EmployeeMovementDetails AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes MovementTypes with five columns; Used is the fifth and last constructor
        ''' argument, after the ID and the two name columns.
        ''' </summary>
        Private Function GetView253() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.MovementTypes", "
    SELECT VALUE -- Constructing MovementTypes
        [BayanModel.Store.MovementTypes](T1.MovementTypes_ClusterCode, T1.MovementTypes_MovementTypeID, T1.MovementTypes_MovementTypeName, T1.MovementTypes_MovementTypeNameAlternate, T1.MovementTypes_Used)
    FROM (
        SELECT 
            T.ClusterCode AS MovementTypes_ClusterCode, 
            T.MovementTypeID AS MovementTypes_MovementTypeID, 
            T.MovementTypeName AS MovementTypes_MovementTypeName, 
            T.MovementTypeNameAlternate AS MovementTypes_MovementTypeNameAlternate, 
            T.Used AS MovementTypes_Used, 
            True AS _from0
        FROM BayanEntities.MovementTypes AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes TKShifts, the widest view in this class at twelve columns. The order runs
        ''' ClusterCode, PropertyCode, ShiftCode, two names, Offday1, Offday2, StartTime, EndTime,
        ''' ShiftHours, WorkingHours and OTRateHours. ShiftHours and WorkingHours are read as
        ''' stored, not computed from StartTime and EndTime.
        ''' </summary>
        Private Function GetView254() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' Twelve select items map one-to-one onto twelve constructor arguments. Adding a
            ' thirteenth store property needs one new aliased item inside the inner SELECT and one
            ' new T1 reference at the matching position in this constructor.
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TKShifts", "
    SELECT VALUE -- Constructing TKShifts
        [BayanModel.Store.TKShifts](T1.TKShifts_ClusterCode, T1.TKShifts_PropertyCode, T1.TKShifts_ShiftCode, T1.TKShifts_ShiftName, T1.TKShifts_ShiftNameAlternate, T1.TKShifts_Offday1, T1.TKShifts_Offday2, T1.TKShifts_StartTime, T1.TKShifts_EndTime, T1.TKShifts_ShiftHours, T1.TKShifts_WorkingHours, T1.TKShifts_OTRateHours)
    FROM (
        SELECT 
            T.ClusterCode AS TKShifts_ClusterCode, 
            T.PropertyCode AS TKShifts_PropertyCode, 
            T.ShiftCode AS TKShifts_ShiftCode, 
            T.ShiftName AS TKShifts_ShiftName, 
            T.ShiftNameAlternate AS TKShifts_ShiftNameAlternate, 
            T.Offday1 AS TKShifts_Offday1, 
            T.Offday2 AS TKShifts_Offday2, 
            T.StartTime AS TKShifts_StartTime, 
            T.EndTime AS TKShifts_EndTime, 
            T.ShiftHours AS TKShifts_ShiftHours, 
            T.WorkingHours AS TKShifts_WorkingHours, 
            T.OTRateHours AS TKShifts_OTRateHours, 
            True AS _from0
        FROM BayanEntities.TKShifts AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes BankBranches with ten columns, including BankCode, InterfaceCode,
        ''' BankAccountNumber, BankPropertyCode and IBAN. BankCode and BankPropertyCode are plain
        ''' copied values, and the query does not consult Banks in GetView256.
        ''' </summary>
        Private Function GetView255() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' PropertyCode and BankPropertyCode are separate arguments, second and ninth, so they
            ' can hold different values for one row; the constructor order keeps them apart.
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.BankBranches", "
    SELECT VALUE -- Constructing BankBranches
        [BayanModel.Store.BankBranches](T1.BankBranches_ClusterCode, T1.BankBranches_PropertyCode, T1.BankBranches_BankBranchCode, T1.BankBranches_BankBranchName, T1.BankBranches_BankBranchNameAlternate, T1.BankBranches_BankCode, T1.BankBranches_InterfaceCode, T1.BankBranches_BankAccountNumber, T1.BankBranches_BankPropertyCode, T1.BankBranches_IBAN)
    FROM (
        SELECT 
            T.ClusterCode AS BankBranches_ClusterCode, 
            T.PropertyCode AS BankBranches_PropertyCode, 
            T.BankBranchCode AS BankBranches_BankBranchCode, 
            T.BankBranchName AS BankBranches_BankBranchName, 
            T.BankBranchNameAlternate AS BankBranches_BankBranchNameAlternate, 
            T.BankCode AS BankBranches_BankCode, 
            T.InterfaceCode AS BankBranches_InterfaceCode, 
            T.BankAccountNumber AS BankBranches_BankAccountNumber, 
            T.BankPropertyCode AS BankBranches_BankPropertyCode, 
            T.IBAN AS BankBranches_IBAN, 
            True AS _from0
        FROM BayanEntities.BankBranches AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes Banks with six columns: ClusterCode, PropertyCode, BankCode, the two BankName
        ''' columns and InterfaceCode.
        ''' </summary>
        Private Function GetView256() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Banks", "
    SELECT VALUE -- Constructing Banks
        [BayanModel.Store.Banks](T1.Banks_ClusterCode, T1.Banks_PropertyCode, T1.Banks_BankCode, T1.Banks_BankName, T1.Banks_BankNameAlternate, T1.Banks_InterfaceCode)
    FROM (
        SELECT 
            T.ClusterCode AS Banks_ClusterCode, 
            T.PropertyCode AS Banks_PropertyCode, 
            T.BankCode AS Banks_BankCode, 
            T.BankName AS Banks_BankName, 
            T.BankNameAlternate AS Banks_BankNameAlternate, 
            T.InterfaceCode AS Banks_InterfaceCode, 
            True AS _from0
        FROM BayanEntities.Banks AS T
    ) AS T1")
            Return resultView
        End Function
        
        ''' <summary>
        ''' Describes ContractTypes with nine columns. StartDate, EndDate and Duration are each read
        ''' from the entity as stored; the query does not derive Duration from the two dates, so
        ''' keeping them consistent happens elsewhere if at all.
        ''' </summary>
        Private Function GetView257() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultView As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' InterfaceCode is the ninth and last argument here, as it is the last in Banks and
            ' sits seventh in BankBranches. Each view's position follows its own store type, not a
            ' shared layout.
            resultView = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.ContractTypes", "
    SELECT VALUE -- Constructing ContractTypes
        [BayanModel.Store.ContractTypes](T1.ContractTypes_ClusterCode, T1.ContractTypes_PropertyCode, T1.ContractTypes_ContractCode, T1.ContractTypes_ContractName, T1.ContractTypes_ContractNameAlternate, T1.ContractTypes_StartDate, T1.ContractTypes_EndDate, T1.ContractTypes_Duration, T1.ContractTypes_InterfaceCode)
    FROM (
        SELECT 
            T.ClusterCode AS ContractTypes_ClusterCode, 
            T.PropertyCode AS ContractTypes_PropertyCode, 
            T.ContractCode AS ContractTypes_ContractCode, 
            T.ContractName AS ContractTypes_ContractName, 
            T.ContractNameAlternate AS ContractTypes_ContractNameAlternate, 
            T.StartDate AS ContractTypes_StartDate, 
            T.EndDate AS ContractTypes_EndDate, 
            T.Duration AS ContractTypes_Duration, 
            T.InterfaceCode AS ContractTypes_InterfaceCode, 
            True AS _from0
        FROM BayanEntities.ContractTypes AS T
    ) AS T1")
            ' Like every GetView method in this class, it returns the pair without caching or
            ' validating the query text; errors in the Entity SQL surface only when the text is
            ' parsed.
            Return resultView
        End Function
    End Class
End Namespace
