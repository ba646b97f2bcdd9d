' Supplies Entity Framework mapping views: each private GetView function pairs the name of one
' entity set in the BayanEntities container with the Entity SQL text that builds that set's
' entities from a table in BayanModelStoreContainer. Every view has the same two-level shape. An
' inner SELECT reads the store table as T and renames each column with the entity type's name as a
' prefix. The outer SELECT VALUE then passes those renamed columns, in a fixed order, to the
' BayanModel entity type's constructor. The functions share no state and need no call order, and
' the StringBuilder imported here is used only by the longer views.
Imports System.Text

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Maps the Budgets entity set one-to-one onto the Budgets store table, with no WHERE
        ''' clause, join or computed value, so every store row yields exactly one BayanModel.Budget.
        ''' The inner query renames its eight columns, from ClusterCode through MaxPay, to
        ''' Budget_ClusterCode through Budget_MaxPay. The outer query hands them back to the
        ''' constructor in that same order.
        ''' </summary>
        Private Function GetView432() As KeyValuePair(Of String, String)
            ' The key must name the entity set exactly as the BayanEntities container declares it.
            ' The constructor argument list is positional: Entity SQL binds T1.Budget_ClusterCode
            ' to the first property of BayanModel.Budget, T1.Budget_PropertyCode to the second,
            ' and so on. Reordering the list therefore either assigns values to the wrong
            ' properties, where their types happen to match, or fails where they do not.
            Return New KeyValuePair(Of String, String)("BayanEntities.Budgets", _
            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing Budgets" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Budget](T1.Budget_ClusterCode, T1.Budget_PropertyCode, T1.Budget_BudgetYear, T1.Budget_UnitID, T1.Budget_OccupationCode, T1.Budget_MaxCount, T1.Budget_MinPay, T1.Budget_MaxPay)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS Budget_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS Budget_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.BudgetYear AS Budget_BudgetYear, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.UnitID AS Budget_UnitID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.OccupationCode AS Budget_OccupationCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MaxCount AS Budget_MaxCount, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MinPay AS Budget_MinPay, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MaxPay AS Budget_MaxPay, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.Budgets AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds TRSubjects from the TRSubjects store table, carrying six columns. ParentSubjectID
        ''' is read here as a plain scalar column. The view performs no self-join, so it never
        ''' resolves a subject's parent; it only copies the stored value.
        ''' </summary>
        Private Function GetView433() As KeyValuePair(Of String, String)
            ' The CR LF pair written as ChrW(13) & ChrW(10) after "-- Constructing TRSubjects" is
            ' required, not cosmetic. In Entity SQL a double dash starts a comment that runs to
            ' the end of the line. Without that line break, the constructor call and the FROM
            ' clause would become part of the comment. The same holds for the line break after
            ' every "-- Constructing" marker in this class.
            Return New KeyValuePair(Of String, String)("BayanEntities.TRSubjects", _
            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing TRSubjects" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.TRSubject](T1.TRSubject_ClusterCode, T1.TRSubject_PropertyCode, T1.TRSubject_SubjectID, T1.TRSubject_SubjectName, T1.TRSubject_SubjectNameAlternate, T1.TRSubject_ParentSubjectID)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS TRSubject_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS TRSubject_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SubjectID AS TRSubject_SubjectID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SubjectName AS TRSubject_SubjectName, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SubjectNameAlternate AS TRSubject_SubjectNameAlternate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ParentSubjectID AS TRSubject_ParentSubjectID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.TRSubjects AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds TRCourses from the TRCourses store table with fifteen columns, from ClusterCode
        ''' through Cost. The alias prefix and the constructed type are TRCours, not TRCourses.
        ''' Aliases follow the entity type name, while the key and the store set use the set name.
        ''' </summary>
        Private Function GetView434() As KeyValuePair(Of String, String)
            ' Each of the fifteen columns appears twice: once as T.Column AS TRCours_Column in the
            ' inner query, and once as T1.TRCours_Column in the constructor list. Adding or
            ' removing a column means changing both places. In the constructor list, the column
            ' must sit at the position its property holds in BayanModel.TRCours.
            Return New KeyValuePair(Of String, String)("BayanEntities.TRCourses", _
            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing TRCourses" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.TRCours](T1.TRCours_ClusterCode, T1.TRCours_PropertyCode, T1.TRCours_CourseCode, T1.TRCours_CourseName, T1.TRCours_CourseNameAlternate, T1.TRCours_SubjectID, T1.TRCours_Certified, T1.TRCours_CourseGoals, T1.TRCours_Notes, T1.TRCours_ExternalCourse, T1.TRCours_OnJob, T1.TRCours_CourseDocument, T1.TRCours_CourseDocumentType, T1.TRCours_Duration, T1.TRCours_Cost)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS TRCours_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS TRCours_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.CourseCode AS TRCours_CourseCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.CourseName AS TRCours_CourseName, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.CourseNameAlternate AS TRCours_CourseNameAlternate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SubjectID AS TRCours_SubjectID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Certified AS TRCours_Certified, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.CourseGoals AS TRCours_CourseGoals, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Notes AS TRCours_Notes, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExternalCourse AS TRCours_ExternalCourse, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.OnJob AS TRCours_OnJob, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.CourseDocument AS TRCours_CourseDocument, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.CourseDocumentType AS TRCours_CourseDocumentType, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Duration AS TRCours_Duration, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Cost AS TRCours_Cost, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.TRCourses AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds TRUnitTargets with five columns. TargetYear and TargetPerEmployee are copied as
        ''' stored, with no arithmetic in the view, so any per-employee figure is whatever the store
        ''' row already holds.
        ''' </summary>
        Private Function GetView435() As KeyValuePair(Of String, String)
            ' The inner query's FROM names BayanModelStoreContainer.TRUnitTargets AS T. The
            ' closing ") AS T1" names the derived table that the outer constructor reads through
            ' the T1 prefix. Renaming either alias requires changing every reference to it.
            Return New KeyValuePair(Of String, String)("BayanEntities.TRUnitTargets", _
            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing TRUnitTargets" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.TRUnitTarget](T1.TRUnitTarget_ClusterCode, T1.TRUnitTarget_PropertyCode, T1.TRUnitTarget_UnitID, T1.TRUnitTarget_TargetYear, T1.TRUnitTarget_TargetPerEmployee)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS TRUnitTarget_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS TRUnitTarget_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.UnitID AS TRUnitTarget_UnitID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.TargetYear AS TRUnitTarget_TargetYear, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.TargetPerEmployee AS TRUnitTarget_TargetPerEmployee, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.TRUnitTargets AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

        End Function
        ''' <summary>
        ''' Produces the same kind of view as the single-literal functions, but assembles the text
        ''' in a StringBuilder because it is longer. The fifteen columns run from ClusterCode
        ''' through DesignationID. The resulting string is the plain concatenation of all the
        ''' appended pieces, in order.
        ''' </summary>
        Private Function GetView436() As KeyValuePair(Of String, String)

            ' 2077 is only the builder's starting capacity. If the appended text is longer,
            ' StringBuilder enlarges its buffer itself, so this number affects allocation but
            ' never the view's content.
            Dim builder As New StringBuilder(2077)
            ' The pieces are split at arbitrary character positions, even inside identifiers. This
            ' piece ends with "[BayanMo" and the next begins with
            ' "del.WFRequestTypeRuleSignature]", which together form
            ' "[BayanModel.WFRequestTypeRuleSignature]". Inserting text or a separator between two
            ' appends would corrupt such names.
            builder.Append("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing WFRequestTypeRuleSignatures" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanMo")
            ' Continues the constructor list. Each T1 reference must match, character for
            ' character, an alias defined in the inner SELECT below. For example, "T1.WF" here
            ' plus "RequestTypeRuleSignature_PropertyCode" in the next piece equals the alias
            ' given to T.PropertyCode.
            builder.Append("del.WFRequestTypeRuleSignature](T1.WFRequestTypeRuleSignature_ClusterCode, T1.WF")
            builder.Append("RequestTypeRuleSignature_PropertyCode, T1.WFRequestTypeRuleSignature_RequestType")
            ' "T1.WFRequestTypeRuleSignature_Sign" here joins "atureNumber" at the start of the
            ' next piece to form the fifth constructor argument. It is bound positionally to the
            ' fifth property of the entity type.
            builder.Append("ID, T1.WFRequestTypeRuleSignature_RuleNumber, T1.WFRequestTypeRuleSignature_Sign")
            builder.Append("atureNumber, T1.WFRequestTypeRuleSignature_SignaturePropertyCode, T1.WFRequestTy")
            ' SignatureOrder is the eighth argument, following OccupationCode. Its position in
            ' this list, not its name, decides which property of WFRequestTypeRuleSignature
            ' receives it.
            builder.Append("peRuleSignature_OccupationCode, T1.WFRequestTypeRuleSignature_SignatureOrder, T1")
            builder.Append(".WFRequestTypeRuleSignature_RoleID, T1.WFRequestTypeRuleSignature_UnitID, T1.WFR")
            builder.Append("equestTypeRuleSignature_RecursiveLevel, T1.WFRequestTypeRuleSignature_Occupation")
            builder.Append("CollectionID, T1.WFRequestTypeRuleSignature_UnitCollectionID, T1.WFRequestTypeRu")
            ' The closing parenthesis ends the constructor's argument list, which holds fifteen
            ' arguments, from ClusterCode to DesignationID. The CR LF and four spaces that follow
            ' only lay out the text, since Entity SQL ignores whitespace outside comments and
            ' literals.
            builder.Append("leSignature_RoleCollectionID, T1.WFRequestTypeRuleSignature_DesignationID)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ")
            ' "FROM (" opens the derived table. Inside it, T is the alias for the store table, and
            ' every column is renamed with the WFRequestTypeRuleSignature_ prefix that the outer
            ' list expects.
            builder.Append("FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS WFRequestTypeRuleSignature")
            builder.Append("_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS WFRequestTypeRuleSignature_Propert")
            builder.Append("yCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RequestTypeID AS WFRequestTypeRuleSignature_RequestTypeID")
            ' This piece ends with seven spaces and the next starts with five more. Together they
            ' give the twelve-space indent seen on the other column lines, which is layout only.
            builder.Append(", " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RuleNumber AS WFRequestTypeRuleSignature_RuleNumber, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "       ")
            builder.Append("     T.SignatureNumber AS WFRequestTypeRuleSignature_SignatureNumber, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        ")
            ' The trailing comma here and the leading space of the next piece keep the select list
            ' separated. Each column up to DesignationID must end in a comma, or the inner SELECT
            ' would not parse.
            builder.Append("    T.SignaturePropertyCode AS WFRequestTypeRuleSignature_SignaturePropertyCode,")
            builder.Append(" " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.OccupationCode AS WFRequestTypeRuleSignature_OccupationCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
            builder.Append("            T.SignatureOrder AS WFRequestTypeRuleSignature_SignatureOrder, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   ")
            builder.Append("         T.RoleID AS WFRequestTypeRuleSignature_RoleID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.UnitID A")
            ' This piece is split inside "AS": the previous piece ends in "A" and this one starts
            ' with "S". Any edit must keep the two halves adjacent.
            builder.Append("S WFRequestTypeRuleSignature_UnitID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RecursiveLevel AS WFRequest")
            builder.Append("TypeRuleSignature_RecursiveLevel, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.OccupationCollectionID AS WFRe")
            builder.Append("questTypeRuleSignature_OccupationCollectionID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.UnitCollectionID ")
            builder.Append("AS WFRequestTypeRuleSignature_UnitCollectionID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RoleCollectionID")
            builder.Append(" AS WFRequestTypeRuleSignature_RoleCollectionID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.DesignationID A")
            ' "True AS _from0" is the last entry of the inner select list, so it has no trailing
            ' comma before FROM. A column added after it would need a comma inserted ahead of it.
            builder.Append("S WFRequestTypeRuleSignature_DesignationID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "      ")
            ' The store side is BayanModelStoreContainer.WFRequestTypeRuleSignatures. The closing
            ' ") AS T1" gives the derived table the name used by every T1 reference in the
            ' constructor list.
            builder.Append("  FROM BayanModelStoreContainer.WFRequestTypeRuleSignatures AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

            ' The key is paired with the finished text only after the last append, so the returned
            ' value always contains the whole view.
            Return New KeyValuePair(Of String, String)("BayanEntities.WFRequestTypeRuleSignatures", builder.ToString())

        End Function
        ''' <summary>
        ''' Builds TRCourseCalendars with fifteen columns, from ClusterCode through StatusReason.
        ''' The inner FROM reads BayanModelStoreContainer.TRCourseCalendar in the singular, while
        ''' the key uses the plural set name. Each name must match its own container, so the two
        ''' cannot be unified by editing only one of them.
        ''' </summary>
        Private Function GetView437() As KeyValuePair(Of String, String)
            ' StartDate, EndDate and Duration are copied independently from the store row. The
            ' view neither derives Duration from the two dates nor checks that EndDate follows
            ' StartDate, and StateCode and StatusReason are likewise passed through unchanged.
            Return New KeyValuePair(Of String, String)("BayanEntities.TRCourseCalendars", _
            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing TRCourseCalendars" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.TRCourseCalendar](T1.TRCourseCalendar_ClusterCode, T1.TRCourseCalendar_PropertyCode, T1.TRCourseCalendar_CourseCalendarID, T1.TRCourseCalendar_CourseCode, T1.TRCourseCalendar_InstituteCode, T1.TRCourseCalendar_StartDate, T1.TRCourseCalendar_EndDate, T1.TRCourseCalendar_Duration, T1.TRCourseCalendar_MaximumSeats, T1.TRCourseCalendar_TutorCode, T1.TRCourseCalendar_Cost, T1.TRCourseCalendar_PaidBy, T1.TRCourseCalendar_Notes, T1.TRCourseCalendar_StateCode, T1.TRCourseCalendar_StatusReason)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS TRCourseCalendar_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS TRCourseCalendar_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.CourseCalendarID AS TRCourseCalendar_CourseCalendarID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.CourseCode AS TRCourseCalendar_CourseCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.InstituteCode AS TRCourseCalendar_InstituteCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.StartDate AS TRCourseCalendar_StartDate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EndDate AS TRCourseCalendar_EndDate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Duration AS TRCourseCalendar_Duration, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MaximumSeats AS TRCourseCalendar_MaximumSeats, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.TutorCode AS TRCourseCalendar_TutorCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Cost AS TRCourseCalendar_Cost, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PaidBy AS TRCourseCalendar_PaidBy, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Notes AS TRCourseCalendar_Notes, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.StateCode AS TRCourseCalendar_StateCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.StatusReason AS TRCourseCalendar_StatusReason, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.TRCourseCalendar AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds TREmployeeCourses from the TREmployeeCourses store table with seven columns. The
        ''' alias prefix and type name are TREmployeeCours, as written. EmployeeNumber and
        ''' CourseCalendarID are carried as plain values, with no join to employee or calendar data.
        ''' </summary>
        Private Function GetView438() As KeyValuePair(Of String, String)
            ' The constructor order is ClusterCode, PropertyCode, EmployeeNumber,
            ' CourseCalendarID, Taken, OverallEvaluationCode, Attendance. Any change to the
            ' property order of BayanModel.TREmployeeCours must be mirrored here.
            Return New KeyValuePair(Of String, String)("BayanEntities.TREmployeeCourses", _
            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing TREmployeeCourses" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.TREmployeeCours](T1.TREmployeeCours_ClusterCode, T1.TREmployeeCours_PropertyCode, T1.TREmployeeCours_EmployeeNumber, T1.TREmployeeCours_CourseCalendarID, T1.TREmployeeCours_Taken, T1.TREmployeeCours_OverallEvaluationCode, T1.TREmployeeCours_Attendance)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS TREmployeeCours_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS TREmployeeCours_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EmployeeNumber AS TREmployeeCours_EmployeeNumber, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.CourseCalendarID AS TREmployeeCours_CourseCalendarID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Taken AS TREmployeeCours_Taken, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.OverallEvaluationCode AS TREmployeeCours_OverallEvaluationCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Attendance AS TREmployeeCours_Attendance, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.TREmployeeCourses AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds TRCourseCalendarCostDetails with five columns. Each row ties an ItemCode and a
        ''' Cost to a CourseCalendarID. The view copies each row as stored and does not aggregate
        ''' it, so summing cost items is left to callers.
        ''' </summary>
        Private Function GetView439() As KeyValuePair(Of String, String)
            ' Apart from names, this string has the same structure as the TRCourseCostDetails view
            ' below. This view uses CourseCalendarID where that one uses CourseCode, so a copied
            ' edit must change that column too.
            Return New KeyValuePair(Of String, String)("BayanEntities.TRCourseCalendarCostDetails", _
            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing TRCourseCalendarCostDetails" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.TRCourseCalendarCostDetail](T1.TRCourseCalendarCostDetail_ClusterCode, T1.TRCourseCalendarCostDetail_PropertyCode, T1.TRCourseCalendarCostDetail_CourseCalendarID, T1.TRCourseCalendarCostDetail_ItemCode, T1.TRCourseCalendarCostDetail_Cost)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS TRCourseCalendarCostDetail_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS TRCourseCalendarCostDetail_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.CourseCalendarID AS TRCourseCalendarCostDetail_CourseCalendarID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ItemCode AS TRCourseCalendarCostDetail_ItemCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Cost AS TRCourseCalendarCostDetail_Cost, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.TRCourseCalendarCostDetails AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds TRCourseCostDetails with five columns, keyed by CourseCode and ItemCode alongside
        ''' ClusterCode and PropertyCode. Cost is copied per row without any total.
        ''' </summary>
        Private Function GetView440() As KeyValuePair(Of String, String)
            ' The three identifiers TRCourseCostDetails (set and store table), TRCourseCostDetail
            ' (type and alias prefix) and BayanModelStoreContainer.TRCourseCostDetails each have
            ' to stay consistent with their own side of the mapping.
            Return New KeyValuePair(Of String, String)("BayanEntities.TRCourseCostDetails", _
            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing TRCourseCostDetails" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.TRCourseCostDetail](T1.TRCourseCostDetail_ClusterCode, T1.TRCourseCostDetail_PropertyCode, T1.TRCourseCostDetail_CourseCode, T1.TRCourseCostDetail_ItemCode, T1.TRCourseCostDetail_Cost)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS TRCourseCostDetail_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS TRCourseCostDetail_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.CourseCode AS TRCourseCostDetail_CourseCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ItemCode AS TRCourseCostDetail_ItemCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Cost AS TRCourseCostDetail_Cost, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.TRCourseCostDetails AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds SystemLexicons with five columns. Unlike the other views here, LexiconID comes
        ''' first and ClusterCode second, and there is no PropertyCode column. The inner FROM reads
        ''' the singular store set BayanModelStoreContainer.SystemLexicon.
        ''' </summary>
        Private Function GetView441() As KeyValuePair(Of String, String)
            ' OriginalText and LexiconText are copied as stored, next to LanguageCode. The view
            ' selects every language's rows and does not filter by language, so choosing a
            ' language is up to the query that uses this entity set.
            Return New KeyValuePair(Of String, String)("BayanEntities.SystemLexicons", _
            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing SystemLexicons" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.SystemLexicon](T1.SystemLexicon_LexiconID, T1.SystemLexicon_ClusterCode, T1.SystemLexicon_LanguageCode, T1.SystemLexicon_OriginalText, T1.SystemLexicon_LexiconText)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.LexiconID AS SystemLexicon_LexiconID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS SystemLexicon_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.LanguageCode AS SystemLexicon_LanguageCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.OriginalText AS SystemLexicon_OriginalText, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.LexiconText AS SystemLexicon_LexiconText, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.SystemLexicon AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds GradeLevels with five columns: ClusterCode, PropertyCode, LevelCode, LevelName
        ''' and LevelNameAlternate, each renamed with the GradeLevel_ prefix and passed to
        ''' BayanModel.GradeLevel in that order.
        ''' </summary>
        Private Function GetView442() As KeyValuePair(Of String, String)
            ' Like every single-literal view here, the whole text is one concatenated expression.
            ' The CR LF pairs only separate lines, except the one after "-- Constructing
            ' GradeLevels", which ends the Entity SQL comment.
            Return New KeyValuePair(Of String, String)("BayanEntities.GradeLevels", _
            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing GradeLevels" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.GradeLevel](T1.GradeLevel_ClusterCode, T1.GradeLevel_PropertyCode, T1.GradeLevel_LevelCode, T1.GradeLevel_LevelName, T1.GradeLevel_LevelNameAlternate)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS GradeLevel_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS GradeLevel_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.LevelCode AS GradeLevel_LevelCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.LevelName AS GradeLevel_LevelName, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.LevelNameAlternate AS GradeLevel_LevelNameAlternate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.GradeLevels AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the Properties entity set from the Properties store table with twenty-six
        ''' columns, from ClusterCode through PropertyStreetName. It is the widest view in this
        ''' class, which is why it is assembled in a StringBuilder rather than as one literal.
        ''' </summary>
        Private Function GetView443() As KeyValuePair(Of String, String)

            ' 2667 is a starting capacity for the builder, not a limit. Longer text still appends
            ' correctly, at the cost of a buffer reallocation.
            Dim builder As New StringBuilder(2667)
            ' The constructor list for BayanModel.Property starts here. Its twenty-six positional
            ' arguments must follow the type's property order exactly, starting with
            ' Property_ClusterCode and ending with Property_PropertyStreetName.
            builder.Append("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing Properties" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Property](T1.")
            builder.Append("Property_ClusterCode, T1.Property_PropertyCode, T1.Property_PropertyName, T1.Pro")
            builder.Append("perty_PropertyNameAlternate, T1.Property_PropertyAddress, T1.Property_PropertyAd")
            builder.Append("dressAlternate, T1.Property_PropertyIncomeTaxNumber, T1.Property_PropertyPOBox, ")
            builder.Append("T1.Property_PropertyPhone, T1.Property_PropertyMobile, T1.Property_PropertyLogo,")
            ' HRBlocked and TKBlocked sit between PropertyLogo and City. Like every argument, they
            ' are matched by position, so moving a property in the type requires moving its T1
            ' reference here to the same place.
            builder.Append(" T1.Property_HRBlocked, T1.Property_TKBlocked, T1.Property_City, T1.Property_Pos")
            builder.Append("talCode, T1.Property_MOLNumber, T1.Property_CountryCode, T1.Property_PropertyHea")
            builder.Append("dPropertyCode, T1.Property_PropertyHeadNumber, T1.Property_SocialSecurityPropert")
            builder.Append("yNumber, T1.Property_SocialSecurityPropertyName, T1.Property_SocialSecurityLiais")
            builder.Append("onName, T1.Property_SocialSecurityCompanyName, T1.Property_PropertyRepresentativ")
            ' This piece ends with "FR" and the next begins with "OM (". Together they form the
            ' "FROM (" that opens the inner query, so the two appends must stay adjacent and
            ' unchanged.
            builder.Append("eName, T1.Property_PropertyDistrictName, T1.Property_PropertyStreetName)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FR")
            ' The inner select list begins by renaming T.ClusterCode to Property_ClusterCode. The
            ' Property_ prefix repeats the column name after it, as in Property_PropertyCode for
            ' T.PropertyCode.
            builder.Append("OM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS Property_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ")
            builder.Append("        T.PropertyCode AS Property_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyName AS")
            builder.Append(" Property_PropertyName, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyNameAlternate AS Property_Proper")
            builder.Append("tyNameAlternate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyAddress AS Property_PropertyAddress, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "")
            builder.Append("            T.PropertyAddressAlternate AS Property_PropertyAddressAlternate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " ")
            builder.Append("           T.PropertyIncomeTaxNumber AS Property_PropertyIncomeTaxNumber, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ")
            builder.Append("        T.PropertyPOBox AS Property_PropertyPOBox, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyPhone")
            builder.Append(" AS Property_PropertyPhone, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyMobile AS Property_PropertyM")
            builder.Append("obile, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyLogo AS Property_PropertyLogo, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.HR")
            ' This piece ends right after the TKBlocked column's comma. The line break that
            ' follows it is supplied by the empty-prefixed CR LF at the start of the next append.
            builder.Append("Blocked AS Property_HRBlocked, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.TKBlocked AS Property_TKBlocked, ")
            ' The leading CR LF here completes the TKBlocked line from the previous piece.
            ' "Property_Po" then joins "stalCode" in the next piece to form the PostalCode alias.
            builder.Append("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.City AS Property_City, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PostalCode AS Property_Po")
            builder.Append("stalCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MOLNumber AS Property_MOLNumber, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Count")
            ' PropertyHeadPropertyCode and PropertyHeadNumber are read as plain columns of the
            ' same row. The view does not join back to another Properties row to resolve them.
            builder.Append("ryCode AS Property_CountryCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyHeadPropertyCode AS Prop")
            builder.Append("erty_PropertyHeadPropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyHeadNumber AS Property_Pr")
            ' The four SocialSecurity columns, from PropertyNumber through CompanyName, are copied
            ' unchanged in the order the constructor list expects, positions twenty through
            ' twenty-three.
            builder.Append("opertyHeadNumber, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SocialSecurityPropertyNumber AS Property_Socia")
            builder.Append("lSecurityPropertyNumber, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SocialSecurityPropertyName AS Property_")
            builder.Append("SocialSecurityPropertyName, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SocialSecurityLiaisonName AS Propert")
            builder.Append("y_SocialSecurityLiaisonName, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SocialSecurityCompanyName AS Proper")
            builder.Append("ty_SocialSecurityCompanyName, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyRepresentativeName AS Prop")
            builder.Append("erty_PropertyRepresentativeName, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyDistrictName AS Propert")
            builder.Append("y_PropertyDistrictName, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyStreetName AS Property_PropertyS")
            ' "True AS _from0" closes the select list without a trailing comma. The FROM clause
            ' then begins, with its table name split between "BayanModelStoreContainer.P" here and
            ' "roperties" in the next piece.
            builder.Append("treetName, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.P")
            ' Completes the store set name BayanModelStoreContainer.Properties and names the
            ' derived table T1, which every constructor argument above refers to.
            builder.Append("roperties AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

            ' The key is BayanEntities.Properties, and the string is materialized once, after the
            ' last of the thirty-four appends.
            Return New KeyValuePair(Of String, String)("BayanEntities.Properties", builder.ToString())

        End Function
        ''' <summary>
        ''' Builds WFRequesterRules from the WFRequesterRules store table with twenty-one columns.
        ''' PropertyCode is the seventh column, not the second: the second is RequestCatCode.
        ''' Several columns come in requester and non-requester pairs, such as RequesterUnitID and
        ''' UnitID, or RequesterGradeCode and GradeCode.
        ''' </summary>
        Private Function GetView444() As KeyValuePair(Of String, String)

            ' 2419 sets the builder's initial buffer size only. The final length is whatever the
            ' appended pieces add up to.
            Dim builder As New StringBuilder(2419)
            builder.Append("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing WFRequesterRules" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.WFReque")
            ' Constructor arguments start with ClusterCode, RequestCatCode and RuleNumber. Because
            ' binding is positional, the requester-side columns must not be swapped with their
            ' non-requester counterparts even where their types agree.
            builder.Append("sterRule](T1.WFRequesterRule_ClusterCode, T1.WFRequesterRule_RequestCatCode, T1.")
            builder.Append("WFRequesterRule_RuleNumber, T1.WFRequesterRule_RequesterPropertyCode, T1.WFReque")
            builder.Append("sterRule_RequesterUnitID, T1.WFRequesterRule_RequesterRoleID, T1.WFRequesterRule")
            builder.Append("_PropertyCode, T1.WFRequesterRule_UnitID, T1.WFRequesterRule_OccupationCode, T1.")
            ' Recursive is the eleventh argument, between EmployeeTypeCode and RequestTypeID. It
            ' is a plain copy of the stored value; the view itself performs no recursion.
            builder.Append("WFRequesterRule_EmployeeTypeCode, T1.WFRequesterRule_Recursive, T1.WFRequesterRu")
            builder.Append("le_RequestTypeID, T1.WFRequesterRule_RequesterOccupationCode, T1.WFRequesterRule")
            builder.Append("_UnitCollectionID, T1.WFRequesterRule_OccupationCollectionID, T1.WFRequesterRule")
            builder.Append("_EmployeeTypeCollectionID, T1.WFRequesterRule_RequesterGradeCode, T1.WFRequester")
            builder.Append("Rule_GradeCode, T1.WFRequesterRule_GradeCollectionID, T1.WFRequesterRule_LimitTo")
            ' This piece ends with ChrW(13) alone, and the next begins with ChrW(10). Only
            ' together do they form the CR LF line break, so the two appends must stay adjacent
            ' and in order.
            builder.Append("Domain, T1.WFRequesterRule_RequesterDesignationID)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13))
            ' After the CR that ended the previous piece, this LF completes the line break.
            ' "T.Reque" then joins "stCatCode" in the next piece, defining the RequestCatCode
            ' alias.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS WFRequesterRule_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Reque")
            builder.Append("stCatCode AS WFRequesterRule_RequestCatCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RuleNumber AS WFReq")
            builder.Append("uesterRule_RuleNumber, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RequesterPropertyCode AS WFRequesterRule_")
            builder.Append("RequesterPropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RequesterUnitID AS WFRequesterRule_Reques")
            ' As in the earlier split, this piece ends with a bare CR and the next supplies the
            ' LF, completing the line break after the RequesterRoleID column.
            builder.Append("terUnitID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RequesterRoleID AS WFRequesterRule_RequesterRoleID, " & Global.Microsoft.VisualBasic.ChrW(13))
            ' T.PropertyCode is renamed WFRequesterRule_PropertyCode here, in the seventh slot,
            ' matching its seventh position in the constructor list above.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS WFRequesterRule_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Uni")
            builder.Append("tID AS WFRequesterRule_UnitID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.OccupationCode AS WFRequesterRule")
            builder.Append("_OccupationCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EmployeeTypeCode AS WFRequesterRule_EmployeeTyp")
            builder.Append("eCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Recursive AS WFRequesterRule_Recursive, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.R")
            builder.Append("equestTypeID AS WFRequesterRule_RequestTypeID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RequesterOccupati")
            builder.Append("onCode AS WFRequesterRule_RequesterOccupationCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.UnitCollectio")
            ' The three collection IDs, for unit, occupation and employee type, follow one another
            ' here in the same order as arguments fourteen through sixteen of the constructor.
            builder.Append("nID AS WFRequesterRule_UnitCollectionID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.OccupationCollectionID ")
            builder.Append("AS WFRequesterRule_OccupationCollectionID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EmployeeTypeCollectio")
            builder.Append("nID AS WFRequesterRule_EmployeeTypeCollectionID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RequesterGradeC")
            builder.Append("ode AS WFRequesterRule_RequesterGradeCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.GradeCode AS WFReques")
            builder.Append("terRule_GradeCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.GradeCollectionID AS WFRequesterRule_GradeCol")
            ' LimitToDomain is the twentieth column. The CR LF and three spaces that follow only
            ' begin the next line's indentation.
            builder.Append("lectionID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.LimitToDomain AS WFRequesterRule_LimitToDomain, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   ")
            builder.Append("         T.RequesterDesignationID AS WFRequesterRule_RequesterDesignationID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " ")
            ' "True AS _from0" is the final select entry, and the store set name is split:
            ' "WFRequesterRule" here and "s AS T" in the next piece form WFRequesterRules AS T.
            builder.Append("           True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.WFRequesterRule")
            builder.Append("s AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

            ' The key is BayanEntities.WFRequesterRules, paired with the fully built text.
            Return New KeyValuePair(Of String, String)("BayanEntities.WFRequesterRules", builder.ToString())

        End Function
        ''' <summary>
        ''' Builds EmployeeDependantOfficialDocuments with nine columns. It extends the
        ''' EmployeeOfficialDocuments layout below with DependantNumber in fourth place. ExpiryDate
        ''' and IssueDate are copied as stored, with no check that one follows the other.
        ''' </summary>
        Private Function GetView445() As KeyValuePair(Of String, String)
            ' The constructor order is ClusterCode, PropertyCode, EmployeeNumber, DependantNumber,
            ' DocumentTypeCode, DocumentNumber, ExpiryDate, IssueDate, IssuePlace. Each is passed
            ' by position to BayanModel.EmployeeDependantOfficialDocument.
            Return New KeyValuePair(Of String, String)("BayanEntities.EmployeeDependantOfficialDocuments", _
            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing EmployeeDependantOfficialDocuments" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.EmployeeDependantOfficialDocument](T1.EmployeeDependantOfficialDocument_ClusterCode, T1.EmployeeDependantOfficialDocument_PropertyCode, T1.EmployeeDependantOfficialDocument_EmployeeNumber, T1.EmployeeDependantOfficialDocument_DependantNumber, T1.EmployeeDependantOfficialDocument_DocumentTypeCode, T1.EmployeeDependantOfficialDocument_DocumentNumber, T1.EmployeeDependantOfficialDocument_ExpiryDate, T1.EmployeeDependantOfficialDocument_IssueDate, T1.EmployeeDependantOfficialDocument_IssuePlace)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS EmployeeDependantOfficialDocument_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS EmployeeDependantOfficialDocument_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EmployeeNumber AS EmployeeDependantOfficialDocument_EmployeeNumber, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.DependantNumber AS EmployeeDependantOfficialDocument_DependantNumber, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.DocumentTypeCode AS EmployeeDependantOfficialDocument_DocumentTypeCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.DocumentNumber AS EmployeeDependantOfficialDocument_DocumentNumber, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExpiryDate AS EmployeeDependantOfficialDocument_ExpiryDate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.IssueDate AS EmployeeDependantOfficialDocument_IssueDate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.IssuePlace AS EmployeeDependantOfficialDocument_IssuePlace, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.EmployeeDependantOfficialDocuments AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds EmployeeOfficialDocuments with eight columns: the same fields as the dependant
        ''' view above minus DependantNumber. Every argument from DocumentTypeCode onward therefore
        ''' sits one position earlier than in that view.
        ''' </summary>
        Private Function GetView446() As KeyValuePair(Of String, String)
            ' Rows come straight from the EmployeeOfficialDocuments store table. There is no
            ' filter on ExpiryDate, so expired documents are included alongside current ones.
            Return New KeyValuePair(Of String, String)("BayanEntities.EmployeeOfficialDocuments", _
            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing EmployeeOfficialDocuments" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.EmployeeOfficialDocument](T1.EmployeeOfficialDocument_ClusterCode, T1.EmployeeOfficialDocument_PropertyCode, T1.EmployeeOfficialDocument_EmployeeNumber, T1.EmployeeOfficialDocument_DocumentTypeCode, T1.EmployeeOfficialDocument_DocumentNumber, T1.EmployeeOfficialDocument_ExpiryDate, T1.EmployeeOfficialDocument_IssueDate, T1.EmployeeOfficialDocument_IssuePlace)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS EmployeeOfficialDocument_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS EmployeeOfficialDocument_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EmployeeNumber AS EmployeeOfficialDocument_EmployeeNumber, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.DocumentTypeCode AS EmployeeOfficialDocument_DocumentTypeCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.DocumentNumber AS EmployeeOfficialDocument_DocumentNumber, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExpiryDate AS EmployeeOfficialDocument_ExpiryDate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.IssueDate AS EmployeeOfficialDocument_IssueDate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.IssuePlace AS EmployeeOfficialDocument_IssuePlace, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.EmployeeOfficialDocuments AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds OccupationGrades with five columns, linking an OccupationCode to a GradeCode
        ''' under ClusterCode and PropertyCode.
        ''' </summary>
        Private Function GetView447() As KeyValuePair(Of String, String)
            ' Active is copied as a column and not used as a filter. Inactive occupation-grade
            ' rows are therefore returned too, and callers must test Active themselves.
            Return New KeyValuePair(Of String, String)("BayanEntities.OccupationGrades", _
            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing OccupationGrades" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.OccupationGrade](T1.OccupationGrade_ClusterCode, T1.OccupationGrade_PropertyCode, T1.OccupationGrade_OccupationCode, T1.OccupationGrade_GradeCode, T1.OccupationGrade_Active)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS OccupationGrade_ClusterCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS OccupationGrade_PropertyCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.OccupationCode AS OccupationGrade_OccupationCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.GradeCode AS OccupationGrade_GradeCode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Active AS OccupationGrade_Active, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanModelStoreContainer.OccupationGrades AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")

        End Function

    End Class

End Namespace
