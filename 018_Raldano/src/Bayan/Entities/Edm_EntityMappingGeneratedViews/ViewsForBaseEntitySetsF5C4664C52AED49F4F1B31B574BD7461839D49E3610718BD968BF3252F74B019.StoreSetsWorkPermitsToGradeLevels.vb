Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Each GetViewN returns one pair. The key is a store entity set in
        ''' BayanModelStoreContainer. The value is Entity SQL that produces that set's rows from the
        ''' matching set in BayanEntities, one row per entity. The class inherits
        ''' EntityViewContainer, the Entity Framework base for prebuilt mapping views, so these
        ''' strings stand in for views the framework would otherwise build from the mapping. Every
        ''' method follows the same pattern and keeps no state between calls.
        ''' </summary>
        Private Function GetView87() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' result is a KeyValuePair structure, so this Dim alone leaves a pair whose key and
            ' value are both Nothing; the assignment below replaces the whole pair at once,
            ' because the structure's Key and Value cannot be set one at a time.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Text after -- on a line is an Entity SQL comment and is ignored. The inner SELECT
            ' renames each conceptual property to SetName_Property. The outer
            ' [BayanModel.Store.WorkPermits](...) constructor takes those aliases by position, so
            ' the argument order must match the store type's property order. Any alias used
            ' outside must also be defined inside. There is no WHERE clause, so every entity in
            ' the set is mapped with no condition.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.WorkPermits", "
    SELECT VALUE -- Constructing WorkPermits
        [BayanModel.Store.WorkPermits](T1.WorkPermits_ClusterCode, T1.WorkPermits_PropertyCode, T1.WorkPermits_WorkPermitCode, T1.WorkPermits_WorkPermitName, T1.WorkPermits_WorkPermitNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS WorkPermits_ClusterCode, 
            T.PropertyCode AS WorkPermits_PropertyCode, 
            T.WorkPermitCode AS WorkPermits_WorkPermitCode, 
            T.WorkPermitName AS WorkPermits_WorkPermitName, 
            T.WorkPermitNameAlternate AS WorkPermits_WorkPermitNameAlternate, 
            True AS _from0
        FROM BayanEntities.WorkPermits AS T
    ) AS T1")
            ' The key is qualified by the container name BayanModelStoreContainer, while the
            ' constructor inside the query names the type through the namespace BayanModel.Store;
            ' the two prefixes differ and neither can stand in for the other when a set is
            ' renamed.
            Return result
        End Function
        
        ''' <summary>
        ''' FieldInputMask and FieldSize are copied as stored. This view does no validation or
        ''' formatting of masks.
        ''' </summary>
        Private Function GetView88() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' InputMasks has seven columns. T.FieldCode is renamed InputMasks_FieldCode and lands
            ' in slot three of seven, after ClusterCode and PropertyCode, with FieldSize and
            ' FieldInputMask closing the list at six and seven.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Line breaks inside this literal stay in the query text. The break after Constructing
            ' InputMasks is what ends the -- comment, so joining the query onto one line would
            ' turn the constructor and the whole FROM clause into comment text.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.InputMasks", "
    SELECT VALUE -- Constructing InputMasks
        [BayanModel.Store.InputMasks](T1.InputMasks_ClusterCode, T1.InputMasks_PropertyCode, T1.InputMasks_FieldCode, T1.InputMasks_FieldName, T1.InputMasks_FieldNameAlternate, T1.InputMasks_FieldSize, T1.InputMasks_FieldInputMask)
    FROM (
        SELECT 
            T.ClusterCode AS InputMasks_ClusterCode, 
            T.PropertyCode AS InputMasks_PropertyCode, 
            T.FieldCode AS InputMasks_FieldCode, 
            T.FieldName AS InputMasks_FieldName, 
            T.FieldNameAlternate AS InputMasks_FieldNameAlternate, 
            T.FieldSize AS InputMasks_FieldSize, 
            T.FieldInputMask AS InputMasks_FieldInputMask, 
            True AS _from0
        FROM BayanEntities.InputMasks AS T
    ) AS T1")
            ' Both parts of the pair are constant string expressions, so each call returns an
            ' equal pair and touches no data; rows only exist once Entity Framework runs the query
            ' text.
            Return result
        End Function
        
        ''' <summary>
        ''' CountryInterfaceCodes is the narrowest view in this class, with three columns in all:
        ''' ClusterCode, CountryCode and InterfaceCode fill constructor slots one to three in that
        ''' order.
        ''' </summary>
        Private Function GetView89() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Because the key names a store set and the query reads the conceptual set
            ' BayanEntities.CountryInterfaceCodes, this is the direction Entity Framework uses to
            ' work out store rows from entities.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.CountryInterfaceCodes", "
    SELECT VALUE -- Constructing CountryInterfaceCodes
        [BayanModel.Store.CountryInterfaceCodes](T1.CountryInterfaceCodes_ClusterCode, T1.CountryInterfaceCodes_CountryCode, T1.CountryInterfaceCodes_InterfaceCode)
    FROM (
        SELECT 
            T.ClusterCode AS CountryInterfaceCodes_ClusterCode, 
            T.CountryCode AS CountryInterfaceCodes_CountryCode, 
            T.InterfaceCode AS CountryInterfaceCodes_InterfaceCode, 
            True AS _from0
        FROM BayanEntities.CountryInterfaceCodes AS T
    ) AS T1")
            ' An empty BayanEntities.CountryInterfaceCodes set makes the query yield an empty
            ' collection, not an error; the pair returned here is the same either way.
            Return result
        End Function
        
        ''' <summary>
        ''' Attachment, AttachmentType and AttachmentName are projected as bare columns with no
        ''' cast, so each conceptual property type must be one that the matching store property
        ''' accepts, or the constructor fails when the view is compiled.
        ''' </summary>
        Private Function GetView90() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' SELECT VALUE makes each result an instance of the constructed store type rather than
            ' a one-column row; T names the conceptual set, T1 the inner query, and the
            ' constructor reads only through T1.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestAttachments", "
    SELECT VALUE -- Constructing WFRequestAttachments
        [BayanModel.Store.WFRequestAttachments](T1.WFRequestAttachments_ClusterCode, T1.WFRequestAttachments_PropertyCode, T1.WFRequestAttachments_RequestID, T1.WFRequestAttachments_AttachmentID, T1.WFRequestAttachments_Attachment, T1.WFRequestAttachments_AttachmentType, T1.WFRequestAttachments_AttachmentName)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestAttachments_ClusterCode, 
            T.PropertyCode AS WFRequestAttachments_PropertyCode, 
            T.RequestID AS WFRequestAttachments_RequestID, 
            T.AttachmentID AS WFRequestAttachments_AttachmentID, 
            T.Attachment AS WFRequestAttachments_Attachment, 
            T.AttachmentType AS WFRequestAttachments_AttachmentType, 
            T.AttachmentName AS WFRequestAttachments_AttachmentName, 
            True AS _from0
        FROM BayanEntities.WFRequestAttachments AS T
    ) AS T1")
            ' Seven aliases are defined inside and seven are consumed outside; RequestID sits
            ' third and AttachmentID fourth, so swapping them in only one list would put request
            ' numbers into the attachment column wherever the types match.
            Return result
        End Function
        
        ''' <summary>
        ''' Languages has four columns and no PropertyCode, so LanguageCode is the second argument
        ''' here, a slot that most other views in this class give to PropertyCode.
        ''' </summary>
        Private Function GetView91() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' LanguageName and LanguageNameAlternate are the third and fourth arguments; the view
            ' does not require either to be filled, so a null name reaches the store as null.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Languages", "
    SELECT VALUE -- Constructing Languages
        [BayanModel.Store.Languages](T1.Languages_ClusterCode, T1.Languages_LanguageCode, T1.Languages_LanguageName, T1.Languages_LanguageNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS Languages_ClusterCode, 
            T.LanguageCode AS Languages_LanguageCode, 
            T.LanguageName AS Languages_LanguageName, 
            T.LanguageNameAlternate AS Languages_LanguageNameAlternate, 
            True AS _from0
        FROM BayanEntities.Languages AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Religions carries its own InterfaceCode column as the fifth argument, named like the one
        ''' in CountryInterfaceCodes; this view copies it as a plain value and joins to no other
        ''' set.
        ''' </summary>
        Private Function GetView92() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Religions", "
    SELECT VALUE -- Constructing Religions
        [BayanModel.Store.Religions](T1.Religions_ClusterCode, T1.Religions_ReligionCode, T1.Religions_ReligionName, T1.Religions_ReligionNameAlternate, T1.Religions_InterfaceCode)
    FROM (
        SELECT 
            T.ClusterCode AS Religions_ClusterCode, 
            T.ReligionCode AS Religions_ReligionCode, 
            T.ReligionName AS Religions_ReligionName, 
            T.ReligionNameAlternate AS Religions_ReligionNameAlternate, 
            T.InterfaceCode AS Religions_InterfaceCode, 
            True AS _from0
        FROM BayanEntities.Religions AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' SignatureNumber, SigneePropertyCode and SigneeNumber pass through unchanged. The view
        ''' only renames columns and makes no check against the signature rules in
        ''' WFRequestTypeRuleSignatures.
        ''' </summary>
        Private Function GetView93() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' WFRequestCurrentSignees has seven columns; CreatedOn is the seventh and is copied
            ' from the entity, since the view supplies no default or current time of its own.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' SignatureNumber is the fourth argument and SigneePropertyCode the fifth, ahead of
            ' SigneeNumber at six, so the signee's property code and number arrive as adjacent but
            ' separate arguments.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestCurrentSignees", "
    SELECT VALUE -- Constructing WFRequestCurrentSignees
        [BayanModel.Store.WFRequestCurrentSignees](T1.WFRequestCurrentSignees_ClusterCode, T1.WFRequestCurrentSignees_PropertyCode, T1.WFRequestCurrentSignees_RequestID, T1.WFRequestCurrentSignees_SignatureNumber, T1.WFRequestCurrentSignees_SigneePropertyCode, T1.WFRequestCurrentSignees_SigneeNumber, T1.WFRequestCurrentSignees_CreatedOn)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestCurrentSignees_ClusterCode, 
            T.PropertyCode AS WFRequestCurrentSignees_PropertyCode, 
            T.RequestID AS WFRequestCurrentSignees_RequestID, 
            T.SignatureNumber AS WFRequestCurrentSignees_SignatureNumber, 
            T.SigneePropertyCode AS WFRequestCurrentSignees_SigneePropertyCode, 
            T.SigneeNumber AS WFRequestCurrentSignees_SigneeNumber, 
            T.CreatedOn AS WFRequestCurrentSignees_CreatedOn, 
            True AS _from0
        FROM BayanEntities.WFRequestCurrentSignees AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' ServiceYears, IndemnityDaysPerYear, VoluntaryTerminationFactor and
        ''' IndemnityAccrualDaysPerYear are mapped straight through. Any calculation that uses them
        ''' happens elsewhere, not in this view.
        ''' </summary>
        Private Function GetView94() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' IndemnityRules has nine arguments: ClusterCode 1, PropertyCode 2, RuleNumber 3,
            ' ServiceYears 4, IndemnityDaysPerYear 5, VoluntaryTerminationFactor 6, Foreigner 7,
            ' OccupationCode 8, IndemnityAccrualDaysPerYear 9. The two days-per-year values are
            ' four slots apart, so an edit that moves one must count positions rather than rely on
            ' their similar names.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.IndemnityRules", "
    SELECT VALUE -- Constructing IndemnityRules
        [BayanModel.Store.IndemnityRules](T1.IndemnityRules_ClusterCode, T1.IndemnityRules_PropertyCode, T1.IndemnityRules_RuleNumber, T1.IndemnityRules_ServiceYears, T1.IndemnityRules_IndemnityDaysPerYear, T1.IndemnityRules_VoluntaryTerminationFactor, T1.IndemnityRules_Foreigner, T1.IndemnityRules_OccupationCode, T1.IndemnityRules_IndemnityAccrualDaysPerYear)
    FROM (
        SELECT 
            T.ClusterCode AS IndemnityRules_ClusterCode, 
            T.PropertyCode AS IndemnityRules_PropertyCode, 
            T.RuleNumber AS IndemnityRules_RuleNumber, 
            T.ServiceYears AS IndemnityRules_ServiceYears, 
            T.IndemnityDaysPerYear AS IndemnityRules_IndemnityDaysPerYear, 
            T.VoluntaryTerminationFactor AS IndemnityRules_VoluntaryTerminationFactor, 
            T.Foreigner AS IndemnityRules_Foreigner, 
            T.OccupationCode AS IndemnityRules_OccupationCode, 
            T.IndemnityAccrualDaysPerYear AS IndemnityRules_IndemnityAccrualDaysPerYear, 
            True AS _from0
        FROM BayanEntities.IndemnityRules AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' ClusterLogo is the fifth and last argument and is mapped like any other column; the view
        ''' neither reads nor converts its content. CompanyCode, the fourth, appears in no other
        ''' view in this class.
        ''' </summary>
        Private Function GetView95() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Clusters, Languages, Religions and CountryInterfaceCodes have no PropertyCode
            ' column, unlike the other sets here. Code that assumes ClusterCode followed by
            ' PropertyCode as the leading pair does not fit these views.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Clusters", "
    SELECT VALUE -- Constructing Clusters
        [BayanModel.Store.Clusters](T1.Clusters_ClusterCode, T1.Clusters_ClusterName, T1.Clusters_ClusterNameAlternate, T1.Clusters_CompanyCode, T1.Clusters_ClusterLogo)
    FROM (
        SELECT 
            T.ClusterCode AS Clusters_ClusterCode, 
            T.ClusterName AS Clusters_ClusterName, 
            T.ClusterNameAlternate AS Clusters_ClusterNameAlternate, 
            T.CompanyCode AS Clusters_CompanyCode, 
            T.ClusterLogo AS Clusters_ClusterLogo, 
            True AS _from0
        FROM BayanEntities.Clusters AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' MinPay, MaxPay and MaxCount are copied without any range check. This view does not
        ''' enforce that MinPay is no more than MaxPay.
        ''' </summary>
        Private Function GetView96() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Budgets lists ClusterCode, PropertyCode, BudgetYear, UnitID and OccupationCode
            ' first, then MaxCount, MinPay and MaxPay in slots six to eight. Swapping MinPay and
            ' MaxPay in only one of the two lists raises no parse error when their types match; it
            ' silently stores each value in the other's column.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Budgets", "
    SELECT VALUE -- Constructing Budgets
        [BayanModel.Store.Budgets](T1.Budgets_ClusterCode, T1.Budgets_PropertyCode, T1.Budgets_BudgetYear, T1.Budgets_UnitID, T1.Budgets_OccupationCode, T1.Budgets_MaxCount, T1.Budgets_MinPay, T1.Budgets_MaxPay)
    FROM (
        SELECT 
            T.ClusterCode AS Budgets_ClusterCode, 
            T.PropertyCode AS Budgets_PropertyCode, 
            T.BudgetYear AS Budgets_BudgetYear, 
            T.UnitID AS Budgets_UnitID, 
            T.OccupationCode AS Budgets_OccupationCode, 
            T.MaxCount AS Budgets_MaxCount, 
            T.MinPay AS Budgets_MinPay, 
            T.MaxPay AS Budgets_MaxPay, 
            True AS _from0
        FROM BayanEntities.Budgets AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' ParentSubjectID is mapped as a plain column. The view does not follow the parent chain,
        ''' so cycles or missing parents pass through unchanged.
        ''' </summary>
        Private Function GetView97() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' ParentSubjectID is the sixth and last argument; a subject whose ParentSubjectID is
            ' null passes through as null, since the view applies no filter and no default.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TRSubjects", "
    SELECT VALUE -- Constructing TRSubjects
        [BayanModel.Store.TRSubjects](T1.TRSubjects_ClusterCode, T1.TRSubjects_PropertyCode, T1.TRSubjects_SubjectID, T1.TRSubjects_SubjectName, T1.TRSubjects_SubjectNameAlternate, T1.TRSubjects_ParentSubjectID)
    FROM (
        SELECT 
            T.ClusterCode AS TRSubjects_ClusterCode, 
            T.PropertyCode AS TRSubjects_PropertyCode, 
            T.SubjectID AS TRSubjects_SubjectID, 
            T.SubjectName AS TRSubjects_SubjectName, 
            T.SubjectNameAlternate AS TRSubjects_SubjectNameAlternate, 
            T.ParentSubjectID AS TRSubjects_ParentSubjectID, 
            True AS _from0
        FROM BayanEntities.TRSubjects AS T
    ) AS T1")
            ' The view reads each subject once, so a subject with three children still yields
            ' exactly one row; the children are separate rows that hold this SubjectID in their
            ' ParentSubjectID.
            Return result
        End Function
        
        ''' <summary>
        ''' In TRCourses, Certified, ExternalCourse and OnJob sit at slots seven, ten and eleven,
        ''' CourseDocument and CourseDocumentType travel together at twelve and thirteen, and
        ''' Duration and Cost close the list at fourteen and fifteen.
        ''' </summary>
        Private Function GetView98() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' TRCourses has fifteen mapped columns, each listed once in the inner SELECT and once
            ' in the constructor. Adding or dropping a column means editing both lists in the same
            ' position.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TRCourses", "
    SELECT VALUE -- Constructing TRCourses
        [BayanModel.Store.TRCourses](T1.TRCourses_ClusterCode, T1.TRCourses_PropertyCode, T1.TRCourses_CourseCode, T1.TRCourses_CourseName, T1.TRCourses_CourseNameAlternate, T1.TRCourses_SubjectID, T1.TRCourses_Certified, T1.TRCourses_CourseGoals, T1.TRCourses_Notes, T1.TRCourses_ExternalCourse, T1.TRCourses_OnJob, T1.TRCourses_CourseDocument, T1.TRCourses_CourseDocumentType, T1.TRCourses_Duration, T1.TRCourses_Cost)
    FROM (
        SELECT 
            T.ClusterCode AS TRCourses_ClusterCode, 
            T.PropertyCode AS TRCourses_PropertyCode, 
            T.CourseCode AS TRCourses_CourseCode, 
            T.CourseName AS TRCourses_CourseName, 
            T.CourseNameAlternate AS TRCourses_CourseNameAlternate, 
            T.SubjectID AS TRCourses_SubjectID, 
            T.Certified AS TRCourses_Certified, 
            T.CourseGoals AS TRCourses_CourseGoals, 
            T.Notes AS TRCourses_Notes, 
            T.ExternalCourse AS TRCourses_ExternalCourse, 
            T.OnJob AS TRCourses_OnJob, 
            T.CourseDocument AS TRCourses_CourseDocument, 
            T.CourseDocumentType AS TRCourses_CourseDocumentType, 
            T.Duration AS TRCourses_Duration, 
            T.Cost AS TRCourses_Cost, 
            True AS _from0
        FROM BayanEntities.TRCourses AS T
    ) AS T1")
            ' SubjectID, the sixth argument, holds a TRSubjects value, but this view joins
            ' nothing, so nothing in it checks that the subject exists.
            Return result
        End Function
        
        ''' <summary>
        ''' TargetYear and TargetPerEmployee are the fourth and fifth arguments; a unit with targets
        ''' for two years yields two separate rows, one per entity, because the view neither groups
        ''' nor sums.
        ''' </summary>
        Private Function GetView99() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TRUnitTargets", "
    SELECT VALUE -- Constructing TRUnitTargets
        [BayanModel.Store.TRUnitTargets](T1.TRUnitTargets_ClusterCode, T1.TRUnitTargets_PropertyCode, T1.TRUnitTargets_UnitID, T1.TRUnitTargets_TargetYear, T1.TRUnitTargets_TargetPerEmployee)
    FROM (
        SELECT 
            T.ClusterCode AS TRUnitTargets_ClusterCode, 
            T.PropertyCode AS TRUnitTargets_PropertyCode, 
            T.UnitID AS TRUnitTargets_UnitID, 
            T.TargetYear AS TRUnitTargets_TargetYear, 
            T.TargetPerEmployee AS TRUnitTargets_TargetPerEmployee, 
            True AS _from0
        FROM BayanEntities.TRUnitTargets AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Of the fifteen arguments, the collection IDs for occupation, unit and role fill slots
        ''' twelve to fourteen and DesignationID closes the list at fifteen; each is copied with no
        ''' check against the single OccupationCode, RoleID and UnitID in slots seven, nine and ten.
        ''' </summary>
        Private Function GetView100() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The constructor list in this literal is cut with & _ in the middle of names, for
            ' example "ClusterCod" & "e". The pieces are joined with nothing in between, so
            ' "ClusterCod" & "e" yields "ClusterCode". Adding a space or a line break at a cut
            ' point splits one identifier into two, and the Entity SQL no longer parses. The same
            ' holds for the views that follow.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestTypeRuleSignatures", "
    SELECT VALUE -- Constructing WFRequestTypeRuleSignatures
        [BayanModel.Store.WFRequestTypeRuleSignatures](T1.WFRequestTypeRuleSignatures_ClusterCod"& _ 
                    "e, T1.WFRequestTypeRuleSignatures_PropertyCode, T1.WFRequestTypeRuleSignatures_R"& _ 
                    "equestTypeID, T1.WFRequestTypeRuleSignatures_RuleNumber, T1.WFRequestTypeRuleSig"& _ 
                    "natures_SignatureNumber, T1.WFRequestTypeRuleSignatures_SignaturePropertyCode, T"& _ 
                    "1.WFRequestTypeRuleSignatures_OccupationCode, T1.WFRequestTypeRuleSignatures_Sig"& _ 
                    "natureOrder, T1.WFRequestTypeRuleSignatures_RoleID, T1.WFRequestTypeRuleSignatur"& _ 
                    "es_UnitID, T1.WFRequestTypeRuleSignatures_RecursiveLevel, T1.WFRequestTypeRuleSi"& _ 
                    "gnatures_OccupationCollectionID, T1.WFRequestTypeRuleSignatures_UnitCollectionID"& _ 
                    ", T1.WFRequestTypeRuleSignatures_RoleCollectionID, T1.WFRequestTypeRuleSignature"& _ 
                    "s_DesignationID)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestTypeRuleSignatures_ClusterCode, 
            T.PropertyCode AS WFRequestTypeRuleSignatures_PropertyCode, 
            T.RequestTypeID AS WFRequestTypeRuleSignatures_RequestTypeID, 
            T.RuleNumber AS WFRequestTypeRuleSignatures_RuleNumber, 
            T.SignatureNumber AS WFRequestTypeRuleSignatures_SignatureNumber, 
            T.SignaturePropertyCode AS WFRequestTypeRuleSignatures_SignaturePropertyCode, 
            T.OccupationCode AS WFRequestTypeRuleSignatures_OccupationCode, 
            T.SignatureOrder AS WFRequestTypeRuleSignatures_SignatureOrder, 
            T.RoleID AS WFRequestTypeRuleSignatures_RoleID, 
            T.UnitID AS WFRequestTypeRuleSignatures_UnitID, 
            T.RecursiveLevel AS WFRequestTypeRuleSignatures_RecursiveLevel, 
            T.OccupationCollectionID AS WFRequestTypeRuleSignatures_OccupationCollectionID, 
            T.UnitCollectionID AS WFRequestTypeRuleSignatures_UnitCollectionID, 
            T.RoleCollectionID AS WFRequestTypeRuleSignatures_RoleCollectionID, 
            T.DesignationID AS WFRequestTypeRuleSignatures_DesignationID, 
            True AS _from0
        FROM BayanEntities.WFRequestTypeRuleSignatures AS T
    ) AS T1")
            ' After rejoining, each of the fifteen names in the constructor must match an alias in
            ' the inner SELECT letter for letter; a name left broken by stray text at a cut would
            ' refer to no member of T1.
            Return result
        End Function
        
        ''' <summary>
        ''' A calendar entry holds StartDate and EndDate in slots six and seven and Duration in slot
        ''' eight; the view copies all three separately and does not derive Duration from the dates.
        ''' </summary>
        Private Function GetView101() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Here the cut "TRCourseCalenda" followed by "r_PropertyCode" rejoins as
            ' TRCourseCalendar_PropertyCode, the second argument; the last cut, "TRCourseCalen"
            ' followed by "dar_StatusReason", gives the fifteenth.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key names the store set TRCourseCalendar, but the query reads
            ' BayanEntities.TRCourseCalendars, with a trailing "s". The two set names are
            ' independent. Renaming one side does not rename the other, and both strings must name
            ' sets that exist.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TRCourseCalendar", "
    SELECT VALUE -- Constructing TRCourseCalendar
        [BayanModel.Store.TRCourseCalendar](T1.TRCourseCalendar_ClusterCode, T1.TRCourseCalenda"& _ 
                    "r_PropertyCode, T1.TRCourseCalendar_CourseCalendarID, T1.TRCourseCalendar_CourseC"& _ 
                    "ode, T1.TRCourseCalendar_InstituteCode, T1.TRCourseCalendar_StartDate, T1.TRCours"& _ 
                    "eCalendar_EndDate, T1.TRCourseCalendar_Duration, T1.TRCourseCalendar_MaximumSeat"& _ 
                    "s, T1.TRCourseCalendar_TutorCode, T1.TRCourseCalendar_Cost, T1.TRCourseCalendar_P"& _ 
                    "aidBy, T1.TRCourseCalendar_Notes, T1.TRCourseCalendar_StateCode, T1.TRCourseCalen"& _ 
                    "dar_StatusReason)
    FROM (
        SELECT 
            T.ClusterCode AS TRCourseCalendar_ClusterCode, 
            T.PropertyCode AS TRCourseCalendar_PropertyCode, 
            T.CourseCalendarID AS TRCourseCalendar_CourseCalendarID, 
            T.CourseCode AS TRCourseCalendar_CourseCode, 
            T.InstituteCode AS TRCourseCalendar_InstituteCode, 
            T.StartDate AS TRCourseCalendar_StartDate, 
            T.EndDate AS TRCourseCalendar_EndDate, 
            T.Duration AS TRCourseCalendar_Duration, 
            T.MaximumSeats AS TRCourseCalendar_MaximumSeats, 
            T.TutorCode AS TRCourseCalendar_TutorCode, 
            T.Cost AS TRCourseCalendar_Cost, 
            T.PaidBy AS TRCourseCalendar_PaidBy, 
            T.Notes AS TRCourseCalendar_Notes, 
            T.StateCode AS TRCourseCalendar_StateCode, 
            T.StatusReason AS TRCourseCalendar_StatusReason, 
            True AS _from0
        FROM BayanEntities.TRCourseCalendars AS T
    ) AS T1")
            ' StateCode and StatusReason close the list as arguments fourteen and fifteen; they
            ' are copied as stored, with no check that a reason fits a state.
            Return result
        End Function
        
        ''' <summary>
        ''' CourseCalendarID links this view's rows to TRCourseCalendar only by value. Nothing in
        ''' this view enforces that the calendar exists.
        ''' </summary>
        Private Function GetView102() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Taken, OverallEvaluationCode and Attendance fill slots five to seven; the first cut,
            ' "TREmployeeCo" followed by "urses_PropertyCode", rejoins to the second argument.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TREmployeeCourses", "
    SELECT VALUE -- Constructing TREmployeeCourses
        [BayanModel.Store.TREmployeeCourses](T1.TREmployeeCourses_ClusterCode, T1.TREmployeeCo"& _ 
                    "urses_PropertyCode, T1.TREmployeeCourses_EmployeeNumber, T1.TREmployeeCourses_Co"& _ 
                    "urseCalendarID, T1.TREmployeeCourses_Taken, T1.TREmployeeCourses_OverallEvaluati"& _ 
                    "onCode, T1.TREmployeeCourses_Attendance)
    FROM (
        SELECT 
            T.ClusterCode AS TREmployeeCourses_ClusterCode, 
            T.PropertyCode AS TREmployeeCourses_PropertyCode, 
            T.EmployeeNumber AS TREmployeeCourses_EmployeeNumber, 
            T.CourseCalendarID AS TREmployeeCourses_CourseCalendarID, 
            T.Taken AS TREmployeeCourses_Taken, 
            T.OverallEvaluationCode AS TREmployeeCourses_OverallEvaluationCode, 
            T.Attendance AS TREmployeeCourses_Attendance, 
            True AS _from0
        FROM BayanEntities.TREmployeeCourses AS T
    ) AS T1")
            ' EmployeeNumber, the third argument, is copied by value; an employee enrolled in two
            ' calendar entries yields two rows that differ only where CourseCalendarID and the
            ' later columns differ.
            Return result
        End Function
        
        ''' <summary>
        ''' Cost details come in two forms: per calendar entry here, keyed by CourseCalendarID and
        ''' ItemCode, and per course in TRCourseCostDetails, keyed by CourseCode and ItemCode. The
        ''' two sets are mapped separately.
        ''' </summary>
        Private Function GetView103() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' ItemCode is the fourth argument and Cost the fifth; a calendar entry with three cost
            ' items gives three rows, and nothing here sums them or compares the total with the
            ' Cost column of TRCourseCalendar.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TRCourseCalendarCostDetails", "
    SELECT VALUE -- Constructing TRCourseCalendarCostDetails
        [BayanModel.Store.TRCourseCalendarCostDetails](T1.TRCourseCalendarCostDetails_ClusterC"& _ 
                    "ode, T1.TRCourseCalendarCostDetails_PropertyCode, T1.TRCourseCalendarCostDetails"& _ 
                    "_CourseCalendarID, T1.TRCourseCalendarCostDetails_ItemCode, T1.TRCourseCalendarC"& _ 
                    "ostDetails_Cost)
    FROM (
        SELECT 
            T.ClusterCode AS TRCourseCalendarCostDetails_ClusterCode, 
            T.PropertyCode AS TRCourseCalendarCostDetails_PropertyCode, 
            T.CourseCalendarID AS TRCourseCalendarCostDetails_CourseCalendarID, 
            T.ItemCode AS TRCourseCalendarCostDetails_ItemCode, 
            T.Cost AS TRCourseCalendarCostDetails_Cost, 
            True AS _from0
        FROM BayanEntities.TRCourseCalendarCostDetails AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Same shape as TRCourseCalendarCostDetails above, but keyed by CourseCode instead of
        ''' CourseCalendarID. The split constructor names follow the same joining rule.
        ''' </summary>
        Private Function GetView104() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' A course with two cost items yields two rows here, each carrying CourseCode in slot
            ' three and ItemCode in slot four.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TRCourseCostDetails", "
    SELECT VALUE -- Constructing TRCourseCostDetails
        [BayanModel.Store.TRCourseCostDetails](T1.TRCourseCostDetails_ClusterCode, T1.TRCourseC"& _ 
                    "ostDetails_PropertyCode, T1.TRCourseCostDetails_CourseCode, T1.TRCourseCostDetai"& _ 
                    "ls_ItemCode, T1.TRCourseCostDetails_Cost)
    FROM (
        SELECT 
            T.ClusterCode AS TRCourseCostDetails_ClusterCode, 
            T.PropertyCode AS TRCourseCostDetails_PropertyCode, 
            T.CourseCode AS TRCourseCostDetails_CourseCode, 
            T.ItemCode AS TRCourseCostDetails_ItemCode, 
            T.Cost AS TRCourseCostDetails_Cost, 
            True AS _from0
        FROM BayanEntities.TRCourseCostDetails AS T
    ) AS T1")
            ' Both cost-detail views place ItemCode and Cost in slots four and five, but each
            ' literal stands alone; a column change to one set does not carry over to the other.
            Return result
        End Function
        
        ''' <summary>
        ''' SystemLexicon has no PropertyCode; LanguageCode is the third argument, and OriginalText
        ''' and LexiconText are the fourth and fifth, both copied as stored. The cut
        ''' "SystemLexicon_ClusterC" followed by "ode" rejoins to the second argument.
        ''' </summary>
        Private Function GetView105() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Store set SystemLexicon is built from BayanEntities.SystemLexicons, which has a
            ' different name, like TRCourseCalendar above. Here LexiconID is the first constructor
            ' argument, not ClusterCode. The order follows the store type's own property order,
            ' not the pattern of the other views.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemLexicon", "
    SELECT VALUE -- Constructing SystemLexicon
        [BayanModel.Store.SystemLexicon](T1.SystemLexicon_LexiconID, T1.SystemLexicon_ClusterC"& _ 
                    "ode, T1.SystemLexicon_LanguageCode, T1.SystemLexicon_OriginalText, T1.SystemLexi"& _ 
                    "con_LexiconText)
    FROM (
        SELECT 
            T.LexiconID AS SystemLexicon_LexiconID, 
            T.ClusterCode AS SystemLexicon_ClusterCode, 
            T.LanguageCode AS SystemLexicon_LanguageCode, 
            T.OriginalText AS SystemLexicon_OriginalText, 
            T.LexiconText AS SystemLexicon_LexiconText, 
            True AS _from0
        FROM BayanEntities.SystemLexicons AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' GradeLevels has the same five-column shape as WorkPermits, namely ClusterCode,
        ''' PropertyCode, a code, a name and an alternate name, and its constructor list fits on one
        ''' source line with no cut.
        ''' </summary>
        Private Function GetView106() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.GradeLevels", "
    SELECT VALUE -- Constructing GradeLevels
        [BayanModel.Store.GradeLevels](T1.GradeLevels_ClusterCode, T1.GradeLevels_PropertyCode, T1.GradeLevels_LevelCode, T1.GradeLevels_LevelName, T1.GradeLevels_LevelNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS GradeLevels_ClusterCode, 
            T.PropertyCode AS GradeLevels_PropertyCode, 
            T.LevelCode AS GradeLevels_LevelCode, 
            T.LevelName AS GradeLevels_LevelName, 
            T.LevelNameAlternate AS GradeLevels_LevelNameAlternate, 
            True AS _from0
        FROM BayanEntities.GradeLevels AS T
    ) AS T1")
            ' As in every method here, the pair carries only the set name and the query text; any
            ' change to the GradeLevels columns has to be made in both column lists of this
            ' literal.
            Return result
        End Function
    End Class
End Namespace
