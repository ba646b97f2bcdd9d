' Supplies ready-made Entity SQL view definitions that tell the Entity Framework mapping layer how
' to build each store-side entity set in BayanModelStoreContainer from the matching conceptual set
' in BayanEntities. Each numbered GetView function returns one pair: the key names the store set
' and the value is the query text. The functions share no state and can run in any order. Every
' query has the same shape: an inner SELECT copies each column of the conceptual set under a
' prefixed alias and adds a constant _from0 column, and an outer SELECT VALUE passes those aliases
' to the store type's constructor. The texts are plain strings, so the compiler does not check
' them, and a renamed or reordered column shows up only at run time.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Builds the Funds view. All eleven Funds columns are read from BayanEntities.Funds with
        ''' no filter or join, so each conceptual Funds entity yields exactly one store row with the
        ''' same values.
        ''' </summary>
        Private Function GetView258() As KeyValuePair(Of String, String)
            ' The key must equal the store set's container-qualified name exactly, because it is
            ' the only link between this text and the set it defines; the leading vbCrLf adds only
            ' whitespace. "-- Constructing Funds" is an Entity SQL line comment, so the vbCrLf
            ' right after it is required: without it, the constructor call on the following line
            ' would be swallowed into the comment and the query would have no projection.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.Funds", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing Funds" & vbCrLf &
                    "        [BayanModel.Store.Funds](T1.Funds_ClusterCode, T1.Funds_PropertyCode, T1.Funds_FundCode, T1.Funds_FundName, T1.Funds_FundNameAlternate, T1.Funds_PercentOfBasic, T1.Funds_EmployeeShare, T1.Funds_EmployerShare, T1.Funds_FundMonths, T1.Funds_DeductionCode, T1.Funds_FundMinimumDays)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS Funds_ClusterCode, " & vbCrLf &
                    "            T.PropertyCode AS Funds_PropertyCode, " & vbCrLf &
                    "            T.FundCode AS Funds_FundCode, " & vbCrLf &
                    "            T.FundName AS Funds_FundName, " & vbCrLf &
                    "            T.FundNameAlternate AS Funds_FundNameAlternate, " & vbCrLf &
                    "            T.PercentOfBasic AS Funds_PercentOfBasic, " & vbCrLf &
                    "            T.EmployeeShare AS Funds_EmployeeShare, " & vbCrLf &
                    "            T.EmployerShare AS Funds_EmployerShare, " & vbCrLf &
                    "            T.FundMonths AS Funds_FundMonths, " & vbCrLf &
                    "            T.DeductionCode AS Funds_DeductionCode, " & vbCrLf &
                    "            T.FundMinimumDays AS Funds_FundMinimumDays, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.Funds AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the Degrees view from five columns. Unlike Funds, this projection carries no
        ''' PropertyCode column.
        ''' </summary>
        Private Function GetView259() As KeyValuePair(Of String, String)
            ' Entity SQL constructor arguments bind by position, so the five aliases in the outer
            ' list must keep the store type's declared property order. IntefaceCode has to match
            ' the property name in both models character for character, because both the inner
            ' SELECT and the constructor refer to it.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.Degrees", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing Degrees" & vbCrLf &
                    "        [BayanModel.Store.Degrees](T1.Degrees_ClusterCode, T1.Degrees_DegreeCode, T1.Degrees_DegreeName, T1.Degrees_DegreeNameAlternate, T1.Degrees_IntefaceCode)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS Degrees_ClusterCode, " & vbCrLf &
                    "            T.DegreeCode AS Degrees_DegreeCode, " & vbCrLf &
                    "            T.DegreeName AS Degrees_DegreeName, " & vbCrLf &
                    "            T.DegreeNameAlternate AS Degrees_DegreeNameAlternate, " & vbCrLf &
                    "            T.IntefaceCode AS Degrees_IntefaceCode, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.Degrees AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the DependantTypes view: six columns, including GenderCode and
        ''' DependantRelationCode, copied one-to-one from BayanEntities.DependantTypes.
        ''' </summary>
        Private Function GetView260() As KeyValuePair(Of String, String)
            ' Each inner alias is the set name, an underscore and the property name; for example,
            ' T.GenderCode becomes DependantTypes_GenderCode. The outer constructor must reference
            ' exactly the same alias strings, or the query fails to resolve them.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.DependantTypes", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing DependantTypes" & vbCrLf &
                    "        [BayanModel.Store.DependantTypes](T1.DependantTypes_ClusterCode, T1.DependantTypes_DependantTypeCode, T1.DependantTypes_DependantTypeName, T1.DependantTypes_DependantTypeNameAlternate, T1.DependantTypes_GenderCode, T1.DependantTypes_DependantRelationCode)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS DependantTypes_ClusterCode, " & vbCrLf &
                    "            T.DependantTypeCode AS DependantTypes_DependantTypeCode, " & vbCrLf &
                    "            T.DependantTypeName AS DependantTypes_DependantTypeName, " & vbCrLf &
                    "            T.DependantTypeNameAlternate AS DependantTypes_DependantTypeNameAlternate, " & vbCrLf &
                    "            T.GenderCode AS DependantTypes_GenderCode, " & vbCrLf &
                    "            T.DependantRelationCode AS DependantTypes_DependantRelationCode, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.DependantTypes AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeDegrees view with ten columns, including DegreeDocument and
        ''' DegreeDocumentType, which pass through unchanged.
        ''' </summary>
        Private Function GetView261() As KeyValuePair(Of String, String)
            ' The outer argument list and the inner SELECT list must stay in step: here ten
            ' constructor arguments match ten aliased columns. _from0 is an eleventh inner column
            ' that the constructor never reads. Adding a property to the store type therefore
            ' means adding it in both lists.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeDegrees", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing EmployeeDegrees" & vbCrLf &
                    "        [BayanModel.Store.EmployeeDegrees](T1.EmployeeDegrees_ClusterCode, T1.EmployeeDegrees_PropertyCode, T1.EmployeeDegrees_EmployeeNumber, T1.EmployeeDegrees_DegreeYear, T1.EmployeeDegrees_CountryCode, T1.EmployeeDegrees_DegreeCode, T1.EmployeeDegrees_Specialty, T1.EmployeeDegrees_Institute, T1.EmployeeDegrees_DegreeDocument, T1.EmployeeDegrees_DegreeDocumentType)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS EmployeeDegrees_ClusterCode, " & vbCrLf &
                    "            T.PropertyCode AS EmployeeDegrees_PropertyCode, " & vbCrLf &
                    "            T.EmployeeNumber AS EmployeeDegrees_EmployeeNumber, " & vbCrLf &
                    "            T.DegreeYear AS EmployeeDegrees_DegreeYear, " & vbCrLf &
                    "            T.CountryCode AS EmployeeDegrees_CountryCode, " & vbCrLf &
                    "            T.DegreeCode AS EmployeeDegrees_DegreeCode, " & vbCrLf &
                    "            T.Specialty AS EmployeeDegrees_Specialty, " & vbCrLf &
                    "            T.Institute AS EmployeeDegrees_Institute, " & vbCrLf &
                    "            T.DegreeDocument AS EmployeeDegrees_DegreeDocument, " & vbCrLf &
                    "            T.DegreeDocumentType AS EmployeeDegrees_DegreeDocumentType, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.EmployeeDegrees AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the first of four movement views (GetView262 to GetView265). All four share the
        ''' leading columns ClusterCode, MovementID, StartDate and PropertyCode and differ only in
        ''' their Old and New pair, which here is OldEmployeeTypeCode and NewEmployeeTypeCode.
        ''' </summary>
        Private Function GetView262() As KeyValuePair(Of String, String)
            ' PropertyCode sits fourth, after StartDate, rather than second as in Funds. Because
            ' constructor arguments are positional, this order must mirror the store type's
            ' declared properties; it must not be rearranged to look like the other views.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovementEmployeeTypes", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing EmployeeMovementEmployeeTypes" & vbCrLf &
                    "        [BayanModel.Store.EmployeeMovementEmployeeTypes](T1.EmployeeMovementEmployeeTypes_ClusterCode, T1.EmployeeMovementEmployeeTypes_MovementID, T1.EmployeeMovementEmployeeTypes_StartDate, T1.EmployeeMovementEmployeeTypes_PropertyCode, T1.EmployeeMovementEmployeeTypes_OldEmployeeTypeCode, T1.EmployeeMovementEmployeeTypes_NewEmployeeTypeCode)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS EmployeeMovementEmployeeTypes_ClusterCode, " & vbCrLf &
                    "            T.MovementID AS EmployeeMovementEmployeeTypes_MovementID, " & vbCrLf &
                    "            T.StartDate AS EmployeeMovementEmployeeTypes_StartDate, " & vbCrLf &
                    "            T.PropertyCode AS EmployeeMovementEmployeeTypes_PropertyCode, " & vbCrLf &
                    "            T.OldEmployeeTypeCode AS EmployeeMovementEmployeeTypes_OldEmployeeTypeCode, " & vbCrLf &
                    "            T.NewEmployeeTypeCode AS EmployeeMovementEmployeeTypes_NewEmployeeTypeCode, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.EmployeeMovementEmployeeTypes AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementGrades view, the widest movement view, with twelve columns
        ''' pairing old and new values for grade code, SCPoints, overtime eligibility and overtime
        ''' compensation method.
        ''' </summary>
        Private Function GetView263() As KeyValuePair(Of String, String)
            ' The pairs are ordered differently in the list. OldSCPoints and NewSCPoints are
            ' adjacent, but OldEligibleForOvertime is followed by OldOvertimeCompensationMethodID
            ' before the two New columns. This order must be kept exactly as written in both
            ' lists, since arguments bind by position.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovementGrades", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing EmployeeMovementGrades" & vbCrLf &
                    "        [BayanModel.Store.EmployeeMovementGrades](T1.EmployeeMovementGrades_ClusterCode, T1.EmployeeMovementGrades_MovementID, T1.EmployeeMovementGrades_StartDate, T1.EmployeeMovementGrades_PropertyCode, T1.EmployeeMovementGrades_OldGradeCode, T1.EmployeeMovementGrades_NewGradeCode, T1.EmployeeMovementGrades_OldSCPoints, T1.EmployeeMovementGrades_NewSCPoints, T1.EmployeeMovementGrades_OldEligibleForOvertime, T1.EmployeeMovementGrades_OldOvertimeCompensationMethodID, T1.EmployeeMovementGrades_NewEligibleForOvertime, T1.EmployeeMovementGrades_NewOvertimeCompensationMethodID)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS EmployeeMovementGrades_ClusterCode, " & vbCrLf &
                    "            T.MovementID AS EmployeeMovementGrades_MovementID, " & vbCrLf &
                    "            T.StartDate AS EmployeeMovementGrades_StartDate, " & vbCrLf &
                    "            T.PropertyCode AS EmployeeMovementGrades_PropertyCode, " & vbCrLf &
                    "            T.OldGradeCode AS EmployeeMovementGrades_OldGradeCode, " & vbCrLf &
                    "            T.NewGradeCode AS EmployeeMovementGrades_NewGradeCode, " & vbCrLf &
                    "            T.OldSCPoints AS EmployeeMovementGrades_OldSCPoints, " & vbCrLf &
                    "            T.NewSCPoints AS EmployeeMovementGrades_NewSCPoints, " & vbCrLf &
                    "            T.OldEligibleForOvertime AS EmployeeMovementGrades_OldEligibleForOvertime, " & vbCrLf &
                    "            T.OldOvertimeCompensationMethodID AS EmployeeMovementGrades_OldOvertimeCompensationMethodID, " & vbCrLf &
                    "            T.NewEligibleForOvertime AS EmployeeMovementGrades_NewEligibleForOvertime, " & vbCrLf &
                    "            T.NewOvertimeCompensationMethodID AS EmployeeMovementGrades_NewOvertimeCompensationMethodID, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.EmployeeMovementGrades AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementOccupations view, with the same four leading movement columns
        ''' followed by OldOccupationCode and NewOccupationCode.
        ''' </summary>
        Private Function GetView264() As KeyValuePair(Of String, String)
            ' The query does not compare old and new values, so a row whose old and new occupation
            ' codes are equal is passed through like any other.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovementOccupations", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing EmployeeMovementOccupations" & vbCrLf &
                    "        [BayanModel.Store.EmployeeMovementOccupations](T1.EmployeeMovementOccupations_ClusterCode, T1.EmployeeMovementOccupations_MovementID, T1.EmployeeMovementOccupations_StartDate, T1.EmployeeMovementOccupations_PropertyCode, T1.EmployeeMovementOccupations_OldOccupationCode, T1.EmployeeMovementOccupations_NewOccupationCode)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS EmployeeMovementOccupations_ClusterCode, " & vbCrLf &
                    "            T.MovementID AS EmployeeMovementOccupations_MovementID, " & vbCrLf &
                    "            T.StartDate AS EmployeeMovementOccupations_StartDate, " & vbCrLf &
                    "            T.PropertyCode AS EmployeeMovementOccupations_PropertyCode, " & vbCrLf &
                    "            T.OldOccupationCode AS EmployeeMovementOccupations_OldOccupationCode, " & vbCrLf &
                    "            T.NewOccupationCode AS EmployeeMovementOccupations_NewOccupationCode, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.EmployeeMovementOccupations AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementUnits view. Here the old and new values are OldUnitID and
        ''' NewUnitID rather than code columns.
        ''' </summary>
        Private Function GetView265() As KeyValuePair(Of String, String)
            ' The store set and the conceptual set have the same name, EmployeeMovementUnits. That
            ' is not true of every view here: Overtime, SocialSecuritySetup and
            ' VacationEntitlementsExtra read from sets with a trailing s.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovementUnits", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing EmployeeMovementUnits" & vbCrLf &
                    "        [BayanModel.Store.EmployeeMovementUnits](T1.EmployeeMovementUnits_ClusterCode, T1.EmployeeMovementUnits_MovementID, T1.EmployeeMovementUnits_StartDate, T1.EmployeeMovementUnits_PropertyCode, T1.EmployeeMovementUnits_OldUnitID, T1.EmployeeMovementUnits_NewUnitID)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS EmployeeMovementUnits_ClusterCode, " & vbCrLf &
                    "            T.MovementID AS EmployeeMovementUnits_MovementID, " & vbCrLf &
                    "            T.StartDate AS EmployeeMovementUnits_StartDate, " & vbCrLf &
                    "            T.PropertyCode AS EmployeeMovementUnits_PropertyCode, " & vbCrLf &
                    "            T.OldUnitID AS EmployeeMovementUnits_OldUnitID, " & vbCrLf &
                    "            T.NewUnitID AS EmployeeMovementUnits_NewUnitID, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.EmployeeMovementUnits AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the Overtime view, the largest single-literal query here, with nineteen columns
        ''' copied unchanged from the conceptual set.
        ''' </summary>
        Private Function GetView266() As KeyValuePair(Of String, String)
            ' The key names the store set Overtime, while the FROM clause reads
            ' BayanEntities.Overtimes, so a search for one name will not find the other.
            ' CompansationMethodID and AddedByTK are used as the model spells them. With nineteen
            ' positional arguments, inserting a column mid-list shifts every later value into the
            ' wrong property. Where two neighbouring columns share a type, the query still parses
            ' but stores swapped values.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.Overtime", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing Overtime" & vbCrLf &
                    "        [BayanModel.Store.Overtime](T1.Overtime_ClusterCode, T1.Overtime_PropertyCode, T1.Overtime_EmployeeNumber, T1.Overtime_OTDate, T1.Overtime_DocumentNumber, T1.Overtime_PayMonth, T1.Overtime_OTTypeCode, T1.Overtime_OTRate, T1.Overtime_PayRate, T1.Overtime_OTHours, T1.Overtime_OTDays, T1.Overtime_OTAmount, T1.Overtime_Accrued, T1.Overtime_CompansationMethodID, T1.Overtime_AddedByTK, T1.Overtime_TKPostingID, T1.Overtime_Posted, T1.Overtime_OTSalary, T1.Overtime_Fixed)" & vbCrLf &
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
                    "        FROM BayanEntities.Overtimes AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the MonthlyPayrollSSShareDetails view with eight columns. EmployeeShareAmount and
        ''' EmployerShareAmount are copied as stored; the view performs no calculation.
        ''' </summary>
        Private Function GetView267() As KeyValuePair(Of String, String)
            ' PayMonth and ForMonth are separate columns and both pass through unchanged; nothing
            ' in this query relates one to the other.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyPayrollSSShareDetails", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing MonthlyPayrollSSShareDetails" & vbCrLf &
                    "        [BayanModel.Store.MonthlyPayrollSSShareDetails](T1.MonthlyPayrollSSShareDetails_ClusterCode, T1.MonthlyPayrollSSShareDetails_PropertyCode, T1.MonthlyPayrollSSShareDetails_PayMonth, T1.MonthlyPayrollSSShareDetails_ForMonth, T1.MonthlyPayrollSSShareDetails_EmployeeNumber, T1.MonthlyPayrollSSShareDetails_ShareTypeCode, T1.MonthlyPayrollSSShareDetails_EmployeeShareAmount, T1.MonthlyPayrollSSShareDetails_EmployerShareAmount)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS MonthlyPayrollSSShareDetails_ClusterCode, " & vbCrLf &
                    "            T.PropertyCode AS MonthlyPayrollSSShareDetails_PropertyCode, " & vbCrLf &
                    "            T.PayMonth AS MonthlyPayrollSSShareDetails_PayMonth, " & vbCrLf &
                    "            T.ForMonth AS MonthlyPayrollSSShareDetails_ForMonth, " & vbCrLf &
                    "            T.EmployeeNumber AS MonthlyPayrollSSShareDetails_EmployeeNumber, " & vbCrLf &
                    "            T.ShareTypeCode AS MonthlyPayrollSSShareDetails_ShareTypeCode, " & vbCrLf &
                    "            T.EmployeeShareAmount AS MonthlyPayrollSSShareDetails_EmployeeShareAmount, " & vbCrLf &
                    "            T.EmployerShareAmount AS MonthlyPayrollSSShareDetails_EmployerShareAmount, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.MonthlyPayrollSSShareDetails AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the PublicHolidays view with six columns. StartDate and EndDate are copied as
        ''' stored: the query does not check that the range is ordered, and no row is dropped or
        ''' merged.
        ''' </summary>
        Private Function GetView268() As KeyValuePair(Of String, String)
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.PublicHolidays", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing PublicHolidays" & vbCrLf &
                    "        [BayanModel.Store.PublicHolidays](T1.PublicHolidays_ClusterCode, T1.PublicHolidays_PropertyCode, T1.PublicHolidays_StartDate, T1.PublicHolidays_EndDate, T1.PublicHolidays_Description, T1.PublicHolidays_DescriptionAlternate)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS PublicHolidays_ClusterCode, " & vbCrLf &
                    "            T.PropertyCode AS PublicHolidays_PropertyCode, " & vbCrLf &
                    "            T.StartDate AS PublicHolidays_StartDate, " & vbCrLf &
                    "            T.EndDate AS PublicHolidays_EndDate, " & vbCrLf &
                    "            T.Description AS PublicHolidays_Description, " & vbCrLf &
                    "            T.DescriptionAlternate AS PublicHolidays_DescriptionAlternate, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.PublicHolidays AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the SocialSecuritySetup view of fourteen columns. The text is assembled with a
        ''' StringBuilder from fixed-width chunks instead of a single concatenated literal, but the
        ''' result is the same kind of pair as in the other functions.
        ''' </summary>
        Private Function GetView269() As KeyValuePair(Of String, String)
            ' 2226 is only the builder's initial capacity. It avoids regrowth while the chunks are
            ' appended as long as the text fits, and it imposes no length limit, because the
            ' builder grows past it.
            Dim builder As New System.Text.StringBuilder(2226)
            ' Chunks are cut at fixed widths without regard to words, so identifiers are split
            ' across Append calls: "[BayanModel.Stor" continues as "e.SocialSecuritySetup]" in the
            ' next chunk. Editing a name means finding every piece of it, since changing only one
            ' chunk silently produces a wrong identifier.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing SocialSecuritySetup" & vbCrLf & "        [BayanModel.Stor")
            ' This chunk also ends mid-alias: "SocialSecuritySetu" here and "p_PropertyCode" at
            ' the start of the next chunk rejoin as SocialSecuritySetup_PropertyCode.
            builder.Append("e.SocialSecuritySetup](T1.SocialSecuritySetup_ClusterCode, T1.SocialSecuritySetu")
            builder.Append("p_PropertyCode, T1.SocialSecuritySetup_UseSocialSecurity, T1.SocialSecuritySetup")
            builder.Append("_DeductionBasedOnWorkingDays, T1.SocialSecuritySetup_DeductionMinimumWorkingDays")
            builder.Append(", T1.SocialSecuritySetup_SalaryRoundingDecimals, T1.SocialSecuritySetup_MinimumS")
            builder.Append("alary, T1.SocialSecuritySetup_MaximumSalary, T1.SocialSecuritySetup_CalculateSal")
            ' SalaryCalculationBasedOnMonthlyPayrollCalc here is completed by "ulation" at the
            ' start of the next chunk. The same name appears again in the inner SELECT, split at
            ' different points, so both occurrences must be edited together.
            builder.Append("aryEveryMonth, T1.SocialSecuritySetup_SalaryCalculationBasedOnMonthlyPayrollCalc")
            builder.Append("ulation, T1.SocialSecuritySetup_AskForCalculatingSalary, T1.SocialSecuritySetup_")
            builder.Append("DeductForTerminatedEmployeeBeforeEndOfMonth, T1.SocialSecuritySetup_DeductForEmp")
            builder.Append("loyeesHiredAndTerminatedinSameMonth, T1.SocialSecuritySetup_UseIncrementalCalcul")
            ' The ")" that closes the fourteen-argument constructor call comes right after
            ' "ation", which completes UseIncrementalCalculation. The inner SELECT then starts in
            ' this same chunk.
            builder.Append("ation)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.ClusterCode AS SocialSecurity")
            builder.Append("Setup_ClusterCode, " & vbCrLf & "            T.PropertyCode AS SocialSecuritySetup_PropertyC")
            builder.Append("ode, " & vbCrLf & "            T.UseSocialSecurity AS SocialSecuritySetup_UseSocialSecurity,")
            ' This chunk begins with the space that follows the comma ending the previous chunk,
            ' so even the separators between columns are split across calls. Dropping a comma
            ' while editing makes two columns run together.
            builder.Append(" " & vbCrLf & "            T.DeductionBasedOnWorkingDays AS SocialSecuritySetup_DeductionBas")
            builder.Append("edOnWorkingDays, " & vbCrLf & "            T.DeductionMinimumWorkingDays AS SocialSecuritySe")
            builder.Append("tup_DeductionMinimumWorkingDays, " & vbCrLf & "            T.SalaryRoundingDecimals AS Socia")
            builder.Append("lSecuritySetup_SalaryRoundingDecimals, " & vbCrLf & "            T.MinimumSalary AS SocialSe")
            builder.Append("curitySetup_MinimumSalary, " & vbCrLf & "            T.MaximumSalary AS SocialSecuritySetup_")
            builder.Append("MaximumSalary, " & vbCrLf & "            T.CalculateSalaryEveryMonth AS SocialSecuritySetup_")
            builder.Append("CalculateSalaryEveryMonth, " & vbCrLf & "            T.SalaryCalculationBasedOnMonthlyPayrol")
            ' The source property is split between the previous chunk and this one ("Payrol" +
            ' "lCalculation"), and its alias is split between this chunk and the next ("Calcul" +
            ' "ation"). The rejoined alias must match, character for character, the constructor
            ' argument built in the outer list.
            builder.Append("lCalculation AS SocialSecuritySetup_SalaryCalculationBasedOnMonthlyPayrollCalcul")
            builder.Append("ation, " & vbCrLf & "            T.AskForCalculatingSalary AS SocialSecuritySetup_AskForCalc")
            builder.Append("ulatingSalary, " & vbCrLf & "            T.DeductForTerminatedEmployeeBeforeEndOfMonth AS So")
            builder.Append("cialSecuritySetup_DeductForTerminatedEmployeeBeforeEndOfMonth, " & vbCrLf & "            T.D")
            builder.Append("eductForEmployeesHiredAndTerminatedinSameMonth AS SocialSecuritySetup_DeductForE")
            builder.Append("mployeesHiredAndTerminatedinSameMonth, " & vbCrLf & "            T.UseIncrementalCalculation")
            ' This chunk ends with vbCr alone and the next begins with vbLf. Together they form
            ' the same CRLF that the other views place after _from0.
            builder.Append(" AS SocialSecuritySetup_UseIncrementalCalculation, " & vbCrLf & "            True AS _from0" & vbCr)
            ' The source set is BayanEntities.SocialSecuritySetups, plural, while the key on the
            ' next line uses the singular SocialSecuritySetup.
            builder.Append(vbLf & "        FROM BayanEntities.SocialSecuritySetups AS T" & vbCrLf & "    ) AS T1")
            ' The pair is created only after all chunks have been appended. ToString produces a
            ' new string from the builder's contents, and the key is the store set's qualified
            ' name, as in every other function.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.SocialSecuritySetup", builder.ToString())
            Return result
        End Function

        ''' <summary>
        ''' Builds the SSShareRules view with eleven columns, including NationalityCode, Foreigner
        ''' and the percent and maximum fields for the employee, employer and total shares. The
        ''' query does not evaluate any of the percentages or caps.
        ''' </summary>
        Private Function GetView270() As KeyValuePair(Of String, String)
            ' RuleNumber is copied as is. The view neither orders nor renumbers rules, so any
            ' order in which rules are applied is decided outside this query.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.SSShareRules", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing SSShareRules" & vbCrLf &
                    "        [BayanModel.Store.SSShareRules](T1.SSShareRules_ClusterCode, T1.SSShareRules_PropertyCode, T1.SSShareRules_RuleNumber, T1.SSShareRules_ShareTypeCode, T1.SSShareRules_NationalityCode, T1.SSShareRules_Foreigner, T1.SSShareRules_EmployeeSharePercent, T1.SSShareRules_EmployeeShareMax, T1.SSShareRules_EmployerSharePercent, T1.SSShareRules_EmployerShareMax, T1.SSShareRules_TotalShareMax)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS SSShareRules_ClusterCode, " & vbCrLf &
                    "            T.PropertyCode AS SSShareRules_PropertyCode, " & vbCrLf &
                    "            T.RuleNumber AS SSShareRules_RuleNumber, " & vbCrLf &
                    "            T.ShareTypeCode AS SSShareRules_ShareTypeCode, " & vbCrLf &
                    "            T.NationalityCode AS SSShareRules_NationalityCode, " & vbCrLf &
                    "            T.Foreigner AS SSShareRules_Foreigner, " & vbCrLf &
                    "            T.EmployeeSharePercent AS SSShareRules_EmployeeSharePercent, " & vbCrLf &
                    "            T.EmployeeShareMax AS SSShareRules_EmployeeShareMax, " & vbCrLf &
                    "            T.EmployerSharePercent AS SSShareRules_EmployerSharePercent, " & vbCrLf &
                    "            T.EmployerShareMax AS SSShareRules_EmployerShareMax, " & vbCrLf &
                    "            T.TotalShareMax AS SSShareRules_TotalShareMax, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.SSShareRules AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the SSShareTypes view: five columns, a code plus a name and an alternate name,
        ''' read without a filter from BayanEntities.SSShareTypes.
        ''' </summary>
        Private Function GetView271() As KeyValuePair(Of String, String)
            ' ShareTypeName and ShareTypeNameAlternate are copied as independent values, so one
            ' can be set without the other.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.SSShareTypes", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing SSShareTypes" & vbCrLf &
                    "        [BayanModel.Store.SSShareTypes](T1.SSShareTypes_ClusterCode, T1.SSShareTypes_PropertyCode, T1.SSShareTypes_ShareTypeCode, T1.SSShareTypes_ShareTypeName, T1.SSShareTypes_ShareTypeNameAlternate)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS SSShareTypes_ClusterCode, " & vbCrLf &
                    "            T.PropertyCode AS SSShareTypes_PropertyCode, " & vbCrLf &
                    "            T.ShareTypeCode AS SSShareTypes_ShareTypeCode, " & vbCrLf &
                    "            T.ShareTypeName AS SSShareTypes_ShareTypeName, " & vbCrLf &
                    "            T.ShareTypeNameAlternate AS SSShareTypes_ShareTypeNameAlternate, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.SSShareTypes AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the WFRequestCategories view, the smallest here at four columns. Like Degrees, it
        ''' has no PropertyCode column.
        ''' </summary>
        Private Function GetView272() As KeyValuePair(Of String, String)
            ' The alias prefix is the full set name. Renaming the store set therefore requires
            ' changing the key, the constructor type name, every alias in both lists and the FROM
            ' clause together.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestCategories", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing WFRequestCategories" & vbCrLf &
                    "        [BayanModel.Store.WFRequestCategories](T1.WFRequestCategories_ClusterCode, T1.WFRequestCategories_RequestCatCode, T1.WFRequestCategories_RequestCatName, T1.WFRequestCategories_RequestCatNameAlternate)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS WFRequestCategories_ClusterCode, " & vbCrLf &
                    "            T.RequestCatCode AS WFRequestCategories_RequestCatCode, " & vbCrLf &
                    "            T.RequestCatName AS WFRequestCategories_RequestCatName, " & vbCrLf &
                    "            T.RequestCatNameAlternate AS WFRequestCategories_RequestCatNameAlternate, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.WFRequestCategories AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the WFEmailTemplateRules view with eight columns. RuleID and RuleNumber are kept
        ''' as separate values, as are EventTypeID, RequestTypeID, ChangeToStateCode and TemplateID.
        ''' </summary>
        Private Function GetView273() As KeyValuePair(Of String, String)
            ' TemplateID is copied as a plain value. The view does not join to WFEmailTemplates,
            ' so nothing in this query requires the referenced template to exist.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFEmailTemplateRules", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing WFEmailTemplateRules" & vbCrLf &
                    "        [BayanModel.Store.WFEmailTemplateRules](T1.WFEmailTemplateRules_ClusterCode, T1.WFEmailTemplateRules_PropertyCode, T1.WFEmailTemplateRules_RuleID, T1.WFEmailTemplateRules_RuleNumber, T1.WFEmailTemplateRules_EventTypeID, T1.WFEmailTemplateRules_RequestTypeID, T1.WFEmailTemplateRules_ChangeToStateCode, T1.WFEmailTemplateRules_TemplateID)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS WFEmailTemplateRules_ClusterCode, " & vbCrLf &
                    "            T.PropertyCode AS WFEmailTemplateRules_PropertyCode, " & vbCrLf &
                    "            T.RuleID AS WFEmailTemplateRules_RuleID, " & vbCrLf &
                    "            T.RuleNumber AS WFEmailTemplateRules_RuleNumber, " & vbCrLf &
                    "            T.EventTypeID AS WFEmailTemplateRules_EventTypeID, " & vbCrLf &
                    "            T.RequestTypeID AS WFEmailTemplateRules_RequestTypeID, " & vbCrLf &
                    "            T.ChangeToStateCode AS WFEmailTemplateRules_ChangeToStateCode, " & vbCrLf &
                    "            T.TemplateID AS WFEmailTemplateRules_TemplateID, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.WFEmailTemplateRules AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the WFEmailTemplates view with seven columns. TemplateSubjectDetails and
        ''' TemplateMessageDetails pass through whole, with no transformation applied by the query.
        ''' </summary>
        Private Function GetView274() As KeyValuePair(Of String, String)
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFEmailTemplates", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing WFEmailTemplates" & vbCrLf &
                    "        [BayanModel.Store.WFEmailTemplates](T1.WFEmailTemplates_ClusterCode, T1.WFEmailTemplates_PropertyCode, T1.WFEmailTemplates_TemplateID, T1.WFEmailTemplates_TemplateName, T1.WFEmailTemplates_TemplateNameAlternate, T1.WFEmailTemplates_TemplateSubjectDetails, T1.WFEmailTemplates_TemplateMessageDetails)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS WFEmailTemplates_ClusterCode, " & vbCrLf &
                    "            T.PropertyCode AS WFEmailTemplates_PropertyCode, " & vbCrLf &
                    "            T.TemplateID AS WFEmailTemplates_TemplateID, " & vbCrLf &
                    "            T.TemplateName AS WFEmailTemplates_TemplateName, " & vbCrLf &
                    "            T.TemplateNameAlternate AS WFEmailTemplates_TemplateNameAlternate, " & vbCrLf &
                    "            T.TemplateSubjectDetails AS WFEmailTemplates_TemplateSubjectDetails, " & vbCrLf &
                    "            T.TemplateMessageDetails AS WFEmailTemplates_TemplateMessageDetails, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.WFEmailTemplates AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the VacationEntitlementsExtra view with twelve columns, among them ServiceYears,
        ''' EntitlementDays and ServiceYearsTypeID.
        ''' </summary>
        Private Function GetView275() As KeyValuePair(Of String, String)
            ' The key and store type are the singular VacationEntitlementsExtra, while the FROM
            ' clause reads BayanEntities.VacationEntitlementsExtras. EmployeeTypeCode sits next to
            ' EmployeeTypeCollectionID, and GradeCode next to GradeCollectionID. Because arguments
            ' bind by position, swapping neighbours in one list but not the other sends each value
            ' to the wrong property.
            Dim result As New KeyValuePair(Of String, String)("BayanModelStoreContainer.VacationEntitlementsExtra", _
                    vbCrLf &
                    "    SELECT VALUE -- Constructing VacationEntitlementsExtra" & vbCrLf &
                    "        [BayanModel.Store.VacationEntitlementsExtra](T1.VacationEntitlementsExtra_ClusterCode, T1.VacationEntitlementsExtra_PropertyCode, T1.VacationEntitlementsExtra_VacationTypeCode, T1.VacationEntitlementsExtra_RuleNumber, T1.VacationEntitlementsExtra_ServiceYears, T1.VacationEntitlementsExtra_EntitlementDays, T1.VacationEntitlementsExtra_EmployeeTypeCode, T1.VacationEntitlementsExtra_EmployeeTypeCollectionID, T1.VacationEntitlementsExtra_GradeCode, T1.VacationEntitlementsExtra_GradeCollectionID, T1.VacationEntitlementsExtra_LevelCode, T1.VacationEntitlementsExtra_ServiceYearsTypeID)" & vbCrLf &
                    "    FROM (" & vbCrLf &
                    "        SELECT " & vbCrLf &
                    "            T.ClusterCode AS VacationEntitlementsExtra_ClusterCode, " & vbCrLf &
                    "            T.PropertyCode AS VacationEntitlementsExtra_PropertyCode, " & vbCrLf &
                    "            T.VacationTypeCode AS VacationEntitlementsExtra_VacationTypeCode, " & vbCrLf &
                    "            T.RuleNumber AS VacationEntitlementsExtra_RuleNumber, " & vbCrLf &
                    "            T.ServiceYears AS VacationEntitlementsExtra_ServiceYears, " & vbCrLf &
                    "            T.EntitlementDays AS VacationEntitlementsExtra_EntitlementDays, " & vbCrLf &
                    "            T.EmployeeTypeCode AS VacationEntitlementsExtra_EmployeeTypeCode, " & vbCrLf &
                    "            T.EmployeeTypeCollectionID AS VacationEntitlementsExtra_EmployeeTypeCollectionID, " & vbCrLf &
                    "            T.GradeCode AS VacationEntitlementsExtra_GradeCode, " & vbCrLf &
                    "            T.GradeCollectionID AS VacationEntitlementsExtra_GradeCollectionID, " & vbCrLf &
                    "            T.LevelCode AS VacationEntitlementsExtra_LevelCode, " & vbCrLf &
                    "            T.ServiceYearsTypeID AS VacationEntitlementsExtra_ServiceYearsTypeID, " & vbCrLf &
                    "            True AS _from0" & vbCrLf &
                    "        FROM BayanEntities.VacationEntitlementsExtras AS T" & vbCrLf &
                    "    ) AS T1")
            Return result
        End Function

    End Class
End Namespace
