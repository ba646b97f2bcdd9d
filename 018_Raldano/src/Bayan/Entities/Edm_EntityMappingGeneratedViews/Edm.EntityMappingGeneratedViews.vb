' Supplies Entity Framework mapping views as Entity SQL text, one for each store-side entity set
' of BayanModelStoreContainer that this class covers. Each numbered method returns a pair: the key
' names the store extent, and the value is a query that reads the matching set in the
' BayanEntities container and rebuilds rows of the BayanModel.Store type. All methods share one
' shape. An inner SELECT renames every conceptual property with a set-name prefix and adds a
' constant _from0 column, and an outer SELECT VALUE passes those aliases, by position, to the
' store type constructor. The methods hold no state and can run in any order. Most return one
' literal, while the two widest views build their text in a StringBuilder.
Imports System.Text

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Maps PropertyAllowanceExclusions with four arguments: ClusterCode, PropertyCode,
        ''' RuleNumber, EmployeeNumber. An Entity SQL type constructor binds its arguments by
        ''' position, so this bracketed order has to follow the store type's member order. Renaming
        ''' or reordering only the inner aliases does not move a value into a different column.
        ''' </summary>
        Private Function GetView52() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key is the store extent name that the view is filed under, and the FROM clause
            ' names the conceptual set BayanEntities.PropertyAllowanceExclusions. A rename on
            ' either model has to be repeated inside this string, because nothing checks it at
            ' compile time.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.PropertyAllowanceExclusions", "
    SELECT VALUE -- Constructing PropertyAllowanceExclusions
        [BayanModel.Store.PropertyAllowanceExclusions](T1.PropertyAllowanceExclusions_ClusterCode, T1.PropertyAllowanceExclusions_PropertyCode, T1.PropertyAllowanceExclusions_RuleNumber, T1.PropertyAllowanceExclusions_EmployeeNumber)
    FROM (
        SELECT 
            T.ClusterCode AS PropertyAllowanceExclusions_ClusterCode, 
            T.PropertyCode AS PropertyAllowanceExclusions_PropertyCode, 
            T.RuleNumber AS PropertyAllowanceExclusions_RuleNumber, 
            T.EmployeeNumber AS PropertyAllowanceExclusions_EmployeeNumber, 
            True AS _from0
        FROM BayanEntities.PropertyAllowanceExclusions AS T
    ) AS T1")
            ' KeyValuePair is a structure, so the caller gets its own copy of the pair. Both
            ' strings inside it are immutable, so the view text cannot change after it is
            ' returned.
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the PropertyAllowances view from many short fragments instead of one literal, and
        ''' the query is simply their concatenation in order. There are 22 constructor arguments:
        ''' ClusterCode, PropertyCode, RuleNumber, AllowanceCode and so on through UnitID. Fragments
        ''' break inside identifiers, for example PropertyAllowances_Pr followed by opertyCode. An
        ''' edit must therefore be checked against the joined text, not against any single Append.
        ''' </summary>
        Private Function GetView53() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' 2444 is only the builder's starting capacity. If the appended text turns out longer,
            ' the builder grows on its own, so this number affects allocation and never the
            ' resulting query.
            Dim viewQueryStringBuilder As StringBuilder = New StringBuilder(2444)
            ' The first piece starts with a line break and holds a double-dash comment. Entity SQL
            ' treats the text after the dashes up to the line end as a comment, which is why the
            ' bracketed type name must begin on the next line.
            viewQueryStringBuilder.Append("
    SELECT VALUE -- Constructing PropertyAllowances
        [BayanModel.Store")
            ' The outer argument list runs across these fixed-width pieces, from ClusterCode here
            ' to UnitID at the start of the fragment that closes the call. Its 22 T1 names must
            ' match, one for one and in the same order, the 22 aliases the inner SELECT produces
            ' below. A missing alias makes the query fail to resolve, and a swapped one feeds the
            ' wrong value into a column.
            viewQueryStringBuilder.Append(".PropertyAllowances](T1.PropertyAllowances_ClusterCode, T1.PropertyAllowances_Pr")
            viewQueryStringBuilder.Append("opertyCode, T1.PropertyAllowances_RuleNumber, T1.PropertyAllowances_AllowanceCod")
            viewQueryStringBuilder.Append("e, T1.PropertyAllowances_OccupationCode, T1.PropertyAllowances_GradeCode, T1.Pro")
            viewQueryStringBuilder.Append("pertyAllowances_Foreigner, T1.PropertyAllowances_DependantTypeCode, T1.PropertyA")
            viewQueryStringBuilder.Append("llowances_PercentOfBasic, T1.PropertyAllowances_AllowanceAmount, T1.PropertyAllo")
            viewQueryStringBuilder.Append("wances_StartDate, T1.PropertyAllowances_EndDate, T1.PropertyAllowances_EmployeeT")
            viewQueryStringBuilder.Append("ypeCode, T1.PropertyAllowances_GenderCode, T1.PropertyAllowances_MaxCount, T1.Pr")
            viewQueryStringBuilder.Append("opertyAllowances_MaxAge, T1.PropertyAllowances_DependantRelationCode, T1.Propert")
            viewQueryStringBuilder.Append("yAllowances_ServiceYears, T1.PropertyAllowances_NationalityCode, T1.PropertyAllo")
            viewQueryStringBuilder.Append("wances_MaritalStateCode, T1.PropertyAllowances_SchoolTypeCode, T1.PropertyAllowa")
            ' This piece closes the constructor call and opens the FROM subquery that aliases each
            ' conceptual property of T.
            viewQueryStringBuilder.Append("nces_UnitID)
    FROM (
        SELECT 
            T.ClusterCode AS Property")
            viewQueryStringBuilder.Append("Allowances_ClusterCode, 
            T.PropertyCode AS PropertyAllowances_Prope")
            viewQueryStringBuilder.Append("rtyCode, 
            T.RuleNumber AS PropertyAllowances_RuleNumber, 
        ")
            viewQueryStringBuilder.Append("    T.AllowanceCode AS PropertyAllowances_AllowanceCode, 
            T.Occupat")
            viewQueryStringBuilder.Append("ionCode AS PropertyAllowances_OccupationCode, 
            T.GradeCode AS Prope")
            viewQueryStringBuilder.Append("rtyAllowances_GradeCode, 
            T.Foreigner AS PropertyAllowances_Foreign")
            viewQueryStringBuilder.Append("er, 
            T.DependantTypeCode AS PropertyAllowances_DependantTypeCode, " & vbCr)
            viewQueryStringBuilder.Append(vbLf & "            T.PercentOfBasic AS PropertyAllowances_PercentOfBasic, 
          ")
            ' AllowanceAmount is the tenth alias, directly after PercentOfBasic. That is also its
            ' position among the outer arguments: ClusterCode 1, PropertyCode 2, RuleNumber 3,
            ' AllowanceCode 4, OccupationCode 5, GradeCode 6, Foreigner 7, DependantTypeCode 8,
            ' PercentOfBasic 9, AllowanceAmount 10.
            viewQueryStringBuilder.Append("  T.AllowanceAmount AS PropertyAllowances_AllowanceAmount, 
            T.Start")
            viewQueryStringBuilder.Append("Date AS PropertyAllowances_StartDate, 
            T.EndDate AS PropertyAllowan")
            viewQueryStringBuilder.Append("ces_EndDate, 
            T.EmployeeTypeCode AS PropertyAllowances_EmployeeType")
            viewQueryStringBuilder.Append("Code, 
            T.GenderCode AS PropertyAllowances_GenderCode, 
           ")
            viewQueryStringBuilder.Append(" T.MaxCount AS PropertyAllowances_MaxCount, 
            T.MaxAge AS PropertyAl")
            viewQueryStringBuilder.Append("lowances_MaxAge, 
            T.DependantRelationCode AS PropertyAllowances_Dep")
            viewQueryStringBuilder.Append("endantRelationCode, 
            T.ServiceYears AS PropertyAllowances_ServiceYe")
            viewQueryStringBuilder.Append("ars, 
            T.NationalityCode AS PropertyAllowances_NationalityCode, 
  ")
            viewQueryStringBuilder.Append("          T.MaritalStateCode AS PropertyAllowances_MaritalStateCode, 
         ")
            viewQueryStringBuilder.Append("   T.SchoolTypeCode AS PropertyAllowances_SchoolTypeCode, 
            T.UnitID")
            ' The constant _from0 column is projected here as it is in every view of this class.
            ' It is not among the outer constructor arguments, so adding or removing a real column
            ' never shifts it into the argument list.
            viewQueryStringBuilder.Append(" AS PropertyAllowances_UnitID, 
            True AS _from0
        FROM BayanE")
            ' BayanE and ntities are one identifier split across two fragments. The set name
            ' BayanEntities.PropertyAllowances only appears whole after concatenation, so a search
            ' for it in the source will not find this view.
            viewQueryStringBuilder.Append("ntities.PropertyAllowances AS T
    ) AS T1")
            ' ToString joins all the pieces once, and the pair ties the finished text to the store
            ' extent BayanModelStoreContainer.PropertyAllowances.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.PropertyAllowances", viewQueryStringBuilder.ToString)
            Return result
        End Function
        
        ''' <summary>
        ''' Follows GetView53 piece for piece for PropertyDeductions, with DeductionCode and
        ''' DeductionAmount in place of AllowanceCode and AllowanceAmount. Allowances and Deductions
        ''' have the same length, so the fragments break at the same places. A column added to one
        ''' view still has to be added to the other separately, along with its outer argument and
        ''' inner alias.
        ''' </summary>
        Private Function GetView54() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim viewQueryStringBuilder As StringBuilder = New StringBuilder(2444)
            ' As in GetView53, the dash comment ends at this piece's line break, and the store
            ' type name continues in the next fragment.
            viewQueryStringBuilder.Append("
    SELECT VALUE -- Constructing PropertyDeductions
        [BayanModel.Store")
            ' The 22 outer arguments start here. Each argument is the T1 alias defined in the
            ' inner SELECT, with the same PropertyDeductions_ prefix, so a rename has to touch
            ' both halves.
            viewQueryStringBuilder.Append(".PropertyDeductions](T1.PropertyDeductions_ClusterCode, T1.PropertyDeductions_Pr")
            viewQueryStringBuilder.Append("opertyCode, T1.PropertyDeductions_RuleNumber, T1.PropertyDeductions_DeductionCod")
            viewQueryStringBuilder.Append("e, T1.PropertyDeductions_OccupationCode, T1.PropertyDeductions_GradeCode, T1.Pro")
            viewQueryStringBuilder.Append("pertyDeductions_Foreigner, T1.PropertyDeductions_DependantTypeCode, T1.PropertyD")
            viewQueryStringBuilder.Append("eductions_PercentOfBasic, T1.PropertyDeductions_DeductionAmount, T1.PropertyDedu")
            viewQueryStringBuilder.Append("ctions_StartDate, T1.PropertyDeductions_EndDate, T1.PropertyDeductions_EmployeeT")
            viewQueryStringBuilder.Append("ypeCode, T1.PropertyDeductions_GenderCode, T1.PropertyDeductions_MaxCount, T1.Pr")
            viewQueryStringBuilder.Append("opertyDeductions_MaxAge, T1.PropertyDeductions_DependantRelationCode, T1.Propert")
            viewQueryStringBuilder.Append("yDeductions_ServiceYears, T1.PropertyDeductions_NationalityCode, T1.PropertyDedu")
            viewQueryStringBuilder.Append("ctions_MaritalStateCode, T1.PropertyDeductions_SchoolTypeCode, T1.PropertyDeduct")
            ' The bracketed argument list closes with UnitID, and the inner subquery opens. From
            ' here on the pieces list T.<property> AS <alias> pairs in the same order as the
            ' arguments above.
            viewQueryStringBuilder.Append("ions_UnitID)
    FROM (
        SELECT 
            T.ClusterCode AS Property")
            viewQueryStringBuilder.Append("Deductions_ClusterCode, 
            T.PropertyCode AS PropertyDeductions_Prope")
            viewQueryStringBuilder.Append("rtyCode, 
            T.RuleNumber AS PropertyDeductions_RuleNumber, 
        ")
            viewQueryStringBuilder.Append("    T.DeductionCode AS PropertyDeductions_DeductionCode, 
            T.Occupat")
            viewQueryStringBuilder.Append("ionCode AS PropertyDeductions_OccupationCode, 
            T.GradeCode AS Prope")
            viewQueryStringBuilder.Append("rtyDeductions_GradeCode, 
            T.Foreigner AS PropertyDeductions_Foreign")
            viewQueryStringBuilder.Append("er, 
            T.DependantTypeCode AS PropertyDeductions_DependantTypeCode, " & vbCr)
            viewQueryStringBuilder.Append(vbLf & "            T.PercentOfBasic AS PropertyDeductions_PercentOfBasic, 
          ")
            ' DeductionAmount is the tenth alias and the tenth constructor argument, right after
            ' PercentOfBasic. Keeping the two positions equal is what places the amount into the
            ' store type's DeductionAmount member.
            viewQueryStringBuilder.Append("  T.DeductionAmount AS PropertyDeductions_DeductionAmount, 
            T.Start")
            viewQueryStringBuilder.Append("Date AS PropertyDeductions_StartDate, 
            T.EndDate AS PropertyDeducti")
            viewQueryStringBuilder.Append("ons_EndDate, 
            T.EmployeeTypeCode AS PropertyDeductions_EmployeeType")
            viewQueryStringBuilder.Append("Code, 
            T.GenderCode AS PropertyDeductions_GenderCode, 
           ")
            viewQueryStringBuilder.Append(" T.MaxCount AS PropertyDeductions_MaxCount, 
            T.MaxAge AS PropertyDe")
            viewQueryStringBuilder.Append("ductions_MaxAge, 
            T.DependantRelationCode AS PropertyDeductions_Dep")
            viewQueryStringBuilder.Append("endantRelationCode, 
            T.ServiceYears AS PropertyDeductions_ServiceYe")
            viewQueryStringBuilder.Append("ars, 
            T.NationalityCode AS PropertyDeductions_NationalityCode, 
  ")
            viewQueryStringBuilder.Append("          T.MaritalStateCode AS PropertyDeductions_MaritalStateCode, 
         ")
            viewQueryStringBuilder.Append("   T.SchoolTypeCode AS PropertyDeductions_SchoolTypeCode, 
            T.UnitID")
            ' _from0 is added after UnitID as a constant and is not passed to the
            ' PropertyDeductions constructor.
            viewQueryStringBuilder.Append(" AS PropertyDeductions_UnitID, 
            True AS _from0
        FROM BayanE")
            ' This piece finishes the conceptual set name that began as BayanE in the previous
            ' fragment, then closes the subquery as T1.
            viewQueryStringBuilder.Append("ntities.PropertyDeductions AS T
    ) AS T1")
            ' The extent key BayanModelStoreContainer.PropertyDeductions must stay distinct from
            ' the allowance key. The two query texts differ only in the entity names, so they are
            ' easy to mix up when copying.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.PropertyDeductions", viewQueryStringBuilder.ToString)
            Return result
        End Function
        
        ''' <summary>
        ''' RecognitionReasons takes five arguments: the scope pair ClusterCode and PropertyCode,
        ''' then RecognitionReasonCode, RecognitionReasonName and RecognitionReasonNameAlternate.
        ''' The single literal keeps the outer and inner lists in view together, which makes their
        ''' order easy to compare.
        ''' </summary>
        Private Function GetView55() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.RecognitionReasons", "
    SELECT VALUE -- Constructing RecognitionReasons
        [BayanModel.Store.RecognitionReasons](T1.RecognitionReasons_ClusterCode, T1.RecognitionReasons_PropertyCode, T1.RecognitionReasons_RecognitionReasonCode, T1.RecognitionReasons_RecognitionReasonName, T1.RecognitionReasons_RecognitionReasonNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS RecognitionReasons_ClusterCode, 
            T.PropertyCode AS RecognitionReasons_PropertyCode, 
            T.RecognitionReasonCode AS RecognitionReasons_RecognitionReasonCode, 
            T.RecognitionReasonName AS RecognitionReasons_RecognitionReasonName, 
            T.RecognitionReasonNameAlternate AS RecognitionReasons_RecognitionReasonNameAlternate, 
            True AS _from0
        FROM BayanEntities.RecognitionReasons AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Salutations carries ClusterCode but no PropertyCode, unlike the other views in this
        ''' class. Its store type therefore takes four arguments, and SalutationCode comes second
        ''' rather than third.
        ''' </summary>
        Private Function GetView56() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Salutations", "
    SELECT VALUE -- Constructing Salutations
        [BayanModel.Store.Salutations](T1.Salutations_ClusterCode, T1.Salutations_SalutationCode, T1.Salutations_SalutationName, T1.Salutations_SalutationNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS Salutations_ClusterCode, 
            T.SalutationCode AS Salutations_SalutationCode, 
            T.SalutationName AS Salutations_SalutationName, 
            T.SalutationNameAlternate AS Salutations_SalutationNameAlternate, 
            True AS _from0
        FROM BayanEntities.Salutations AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' SchoolTypes uses the five-argument layout shared by several lookup sets here:
        ''' ClusterCode, PropertyCode, a code, a name and an alternate name.
        ''' </summary>
        Private Function GetView57() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.SchoolTypes", "
    SELECT VALUE -- Constructing SchoolTypes
        [BayanModel.Store.SchoolTypes](T1.SchoolTypes_ClusterCode, T1.SchoolTypes_PropertyCode, T1.SchoolTypes_SchoolTypeCode, T1.SchoolTypes_SchoolTypeName, T1.SchoolTypes_SchoolTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS SchoolTypes_ClusterCode, 
            T.PropertyCode AS SchoolTypes_PropertyCode, 
            T.SchoolTypeCode AS SchoolTypes_SchoolTypeCode, 
            T.SchoolTypeName AS SchoolTypes_SchoolTypeName, 
            T.SchoolTypeNameAlternate AS SchoolTypes_SchoolTypeNameAlternate, 
            True AS _from0
        FROM BayanEntities.SchoolTypes AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Sponsers is spelled the same way in the extent key, the store type, the aliases and the
        ''' conceptual set, because each name is matched against the models as written. MOLNumber is
        ''' the sixth and last argument, added after the usual code, name and alternate name.
        ''' </summary>
        Private Function GetView58() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Sponsers", "
    SELECT VALUE -- Constructing Sponsers
        [BayanModel.Store.Sponsers](T1.Sponsers_ClusterCode, T1.Sponsers_PropertyCode, T1.Sponsers_SponserCode, T1.Sponsers_SponserName, T1.Sponsers_SponserNameAlternate, T1.Sponsers_MOLNumber)
    FROM (
        SELECT 
            T.ClusterCode AS Sponsers_ClusterCode, 
            T.PropertyCode AS Sponsers_PropertyCode, 
            T.SponserCode AS Sponsers_SponserCode, 
            T.SponserName AS Sponsers_SponserName, 
            T.SponserNameAlternate AS Sponsers_SponserNameAlternate, 
            T.MOLNumber AS Sponsers_MOLNumber, 
            True AS _from0
        FROM BayanEntities.Sponsers AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' TerminationReasons has seven arguments. SSTerminationCode and InterfaceCode follow the
        ''' name columns, so they are the sixth and seventh positions in both the constructor and
        ''' the inner SELECT.
        ''' </summary>
        Private Function GetView59() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TerminationReasons", "
    SELECT VALUE -- Constructing TerminationReasons
        [BayanModel.Store.TerminationReasons](T1.TerminationReasons_ClusterCode, T1.TerminationReasons_PropertyCode, T1.TerminationReasons_TerminationReasonCode, T1.TerminationReasons_TerminationReasonName, T1.TerminationReasons_TerminationReasonNameAlternate, T1.TerminationReasons_SSTerminationCode, T1.TerminationReasons_InterfaceCode)
    FROM (
        SELECT 
            T.ClusterCode AS TerminationReasons_ClusterCode, 
            T.PropertyCode AS TerminationReasons_PropertyCode, 
            T.TerminationReasonCode AS TerminationReasons_TerminationReasonCode, 
            T.TerminationReasonName AS TerminationReasons_TerminationReasonName, 
            T.TerminationReasonNameAlternate AS TerminationReasons_TerminationReasonNameAlternate, 
            T.SSTerminationCode AS TerminationReasons_SSTerminationCode, 
            T.InterfaceCode AS TerminationReasons_InterfaceCode, 
            True AS _from0
        FROM BayanEntities.TerminationReasons AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' TicketClasses calls its code and name columns ClassCode, ClassName and
        ''' ClassNameAlternate. Otherwise it follows the five-argument lookup layout.
        ''' </summary>
        Private Function GetView60() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TicketClasses", "
    SELECT VALUE -- Constructing TicketClasses
        [BayanModel.Store.TicketClasses](T1.TicketClasses_ClusterCode, T1.TicketClasses_PropertyCode, T1.TicketClasses_ClassCode, T1.TicketClasses_ClassName, T1.TicketClasses_ClassNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS TicketClasses_ClusterCode, 
            T.PropertyCode AS TicketClasses_PropertyCode, 
            T.ClassCode AS TicketClasses_ClassCode, 
            T.ClassName AS TicketClasses_ClassName, 
            T.ClassNameAlternate AS TicketClasses_ClassNameAlternate, 
            True AS _from0
        FROM BayanEntities.TicketClasses AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' TicketCosts has six arguments and no name column. SectorCode, ClassCode and AgeGroupCode
        ''' come after the scope pair, and Cost is last.
        ''' </summary>
        Private Function GetView61() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TicketCosts", "
    SELECT VALUE -- Constructing TicketCosts
        [BayanModel.Store.TicketCosts](T1.TicketCosts_ClusterCode, T1.TicketCosts_PropertyCode, T1.TicketCosts_SectorCode, T1.TicketCosts_ClassCode, T1.TicketCosts_AgeGroupCode, T1.TicketCosts_Cost)
    FROM (
        SELECT 
            T.ClusterCode AS TicketCosts_ClusterCode, 
            T.PropertyCode AS TicketCosts_PropertyCode, 
            T.SectorCode AS TicketCosts_SectorCode, 
            T.ClassCode AS TicketCosts_ClassCode, 
            T.AgeGroupCode AS TicketCosts_AgeGroupCode, 
            T.Cost AS TicketCosts_Cost, 
            True AS _from0
        FROM BayanEntities.TicketCosts AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' TicketSectors uses the five-argument layout with SectorCode, SectorName and
        ''' SectorNameAlternate. SectorCode here is the same alias pattern that TicketCosts uses for
        ''' its third argument.
        ''' </summary>
        Private Function GetView62() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TicketSectors", "
    SELECT VALUE -- Constructing TicketSectors
        [BayanModel.Store.TicketSectors](T1.TicketSectors_ClusterCode, T1.TicketSectors_PropertyCode, T1.TicketSectors_SectorCode, T1.TicketSectors_SectorName, T1.TicketSectors_SectorNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS TicketSectors_ClusterCode, 
            T.PropertyCode AS TicketSectors_PropertyCode, 
            T.SectorCode AS TicketSectors_SectorCode, 
            T.SectorName AS TicketSectors_SectorName, 
            T.SectorNameAlternate AS TicketSectors_SectorNameAlternate, 
            True AS _from0
        FROM BayanEntities.TicketSectors AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' TKEmployeeMeals passes five arguments: ClusterCode, PropertyCode, EmployeeNumber,
        ''' MealTime and Successful, in that order on both levels of the query.
        ''' </summary>
        Private Function GetView63() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TKEmployeeMeals", "
    SELECT VALUE -- Constructing TKEmployeeMeals
        [BayanModel.Store.TKEmployeeMeals](T1.TKEmployeeMeals_ClusterCode, T1.TKEmployeeMeals_PropertyCode, T1.TKEmployeeMeals_EmployeeNumber, T1.TKEmployeeMeals_MealTime, T1.TKEmployeeMeals_Successful)
    FROM (
        SELECT 
            T.ClusterCode AS TKEmployeeMeals_ClusterCode, 
            T.PropertyCode AS TKEmployeeMeals_PropertyCode, 
            T.EmployeeNumber AS TKEmployeeMeals_EmployeeNumber, 
            T.MealTime AS TKEmployeeMeals_MealTime, 
            T.Successful AS TKEmployeeMeals_Successful, 
            True AS _from0
        FROM BayanEntities.TKEmployeeMeals AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' TKShiftBreaks is one of the wider single-literal views, with ten arguments. ShiftCode
        ''' and BreakNumber precede the names, and StartTime, EndTime, Paid and BreakHours follow
        ''' them. An inserted column has to go into both lists at the same position.
        ''' </summary>
        Private Function GetView64() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TKShiftBreaks", "
    SELECT VALUE -- Constructing TKShiftBreaks
        [BayanModel.Store.TKShiftBreaks](T1.TKShiftBreaks_ClusterCode, T1.TKShiftBreaks_PropertyCode, T1.TKShiftBreaks_ShiftCode, T1.TKShiftBreaks_BreakNumber, T1.TKShiftBreaks_BreakName, T1.TKShiftBreaks_BreakNameAlternate, T1.TKShiftBreaks_StartTime, T1.TKShiftBreaks_EndTime, T1.TKShiftBreaks_Paid, T1.TKShiftBreaks_BreakHours)
    FROM (
        SELECT 
            T.ClusterCode AS TKShiftBreaks_ClusterCode, 
            T.PropertyCode AS TKShiftBreaks_PropertyCode, 
            T.ShiftCode AS TKShiftBreaks_ShiftCode, 
            T.BreakNumber AS TKShiftBreaks_BreakNumber, 
            T.BreakName AS TKShiftBreaks_BreakName, 
            T.BreakNameAlternate AS TKShiftBreaks_BreakNameAlternate, 
            T.StartTime AS TKShiftBreaks_StartTime, 
            T.EndTime AS TKShiftBreaks_EndTime, 
            T.Paid AS TKShiftBreaks_Paid, 
            T.BreakHours AS TKShiftBreaks_BreakHours, 
            True AS _from0
        FROM BayanEntities.TKShiftBreaks AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' TRCostItems follows the five-argument lookup layout, with ItemCode, ItemName and
        ''' ItemNameAlternate after the scope pair.
        ''' </summary>
        Private Function GetView65() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TRCostItems", "
    SELECT VALUE -- Constructing TRCostItems
        [BayanModel.Store.TRCostItems](T1.TRCostItems_ClusterCode, T1.TRCostItems_PropertyCode, T1.TRCostItems_ItemCode, T1.TRCostItems_ItemName, T1.TRCostItems_ItemNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS TRCostItems_ClusterCode, 
            T.PropertyCode AS TRCostItems_PropertyCode, 
            T.ItemCode AS TRCostItems_ItemCode, 
            T.ItemName AS TRCostItems_ItemName, 
            T.ItemNameAlternate AS TRCostItems_ItemNameAlternate, 
            True AS _from0
        FROM BayanEntities.TRCostItems AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' TRCourseBudgets has six arguments: the scope pair, then CourseCode, BudgetYear, ItemCode
        ''' and Cost. ItemCode here uses the same column name as the code in TRCostItems, but each
        ''' view reads only its own set.
        ''' </summary>
        Private Function GetView66() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TRCourseBudgets", "
    SELECT VALUE -- Constructing TRCourseBudgets
        [BayanModel.Store.TRCourseBudgets](T1.TRCourseBudgets_ClusterCode, T1.TRCourseBudgets_PropertyCode, T1.TRCourseBudgets_CourseCode, T1.TRCourseBudgets_BudgetYear, T1.TRCourseBudgets_ItemCode, T1.TRCourseBudgets_Cost)
    FROM (
        SELECT 
            T.ClusterCode AS TRCourseBudgets_ClusterCode, 
            T.PropertyCode AS TRCourseBudgets_PropertyCode, 
            T.CourseCode AS TRCourseBudgets_CourseCode, 
            T.BudgetYear AS TRCourseBudgets_BudgetYear, 
            T.ItemCode AS TRCourseBudgets_ItemCode, 
            T.Cost AS TRCourseBudgets_Cost, 
            True AS _from0
        FROM BayanEntities.TRCourseBudgets AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' TRCourseStates follows the five-argument lookup layout, with StateCode, StateName and
        ''' StateNameAlternate.
        ''' </summary>
        Private Function GetView67() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TRCourseStates", "
    SELECT VALUE -- Constructing TRCourseStates
        [BayanModel.Store.TRCourseStates](T1.TRCourseStates_ClusterCode, T1.TRCourseStates_PropertyCode, T1.TRCourseStates_StateCode, T1.TRCourseStates_StateName, T1.TRCourseStates_StateNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS TRCourseStates_ClusterCode, 
            T.PropertyCode AS TRCourseStates_PropertyCode, 
            T.StateCode AS TRCourseStates_StateCode, 
            T.StateName AS TRCourseStates_StateName, 
            T.StateNameAlternate AS TRCourseStates_StateNameAlternate, 
            True AS _from0
        FROM BayanEntities.TRCourseStates AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' TRCourseUnits has four arguments: the scope pair, CourseCode and UnitID. It has no name
        ''' column.
        ''' </summary>
        Private Function GetView68() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TRCourseUnits", "
    SELECT VALUE -- Constructing TRCourseUnits
        [BayanModel.Store.TRCourseUnits](T1.TRCourseUnits_ClusterCode, T1.TRCourseUnits_PropertyCode, T1.TRCourseUnits_CourseCode, T1.TRCourseUnits_UnitID)
    FROM (
        SELECT 
            T.ClusterCode AS TRCourseUnits_ClusterCode, 
            T.PropertyCode AS TRCourseUnits_PropertyCode, 
            T.CourseCode AS TRCourseUnits_CourseCode, 
            T.UnitID AS TRCourseUnits_UnitID, 
            True AS _from0
        FROM BayanEntities.TRCourseUnits AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' TREmployeeTrainingNeeds passes EmployeeNumber, CourseCode and AppraisalDate after the
        ''' scope pair, five arguments in all.
        ''' </summary>
        Private Function GetView69() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TREmployeeTrainingNeeds", "
    SELECT VALUE -- Constructing TREmployeeTrainingNeeds
        [BayanModel.Store.TREmployeeTrainingNeeds](T1.TREmployeeTrainingNeeds_ClusterCode, T1.TREmployeeTrainingNeeds_PropertyCode, T1.TREmployeeTrainingNeeds_EmployeeNumber, T1.TREmployeeTrainingNeeds_CourseCode, T1.TREmployeeTrainingNeeds_AppraisalDate)
    FROM (
        SELECT 
            T.ClusterCode AS TREmployeeTrainingNeeds_ClusterCode, 
            T.PropertyCode AS TREmployeeTrainingNeeds_PropertyCode, 
            T.EmployeeNumber AS TREmployeeTrainingNeeds_EmployeeNumber, 
            T.CourseCode AS TREmployeeTrainingNeeds_CourseCode, 
            T.AppraisalDate AS TREmployeeTrainingNeeds_AppraisalDate, 
            True AS _from0
        FROM BayanEntities.TREmployeeTrainingNeeds AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' TRInstitutes is the widest view held in one literal, with thirteen arguments. After the
        ''' code and the two names it carries CountryCode, City, Address, POBox, PostalCode, Phone,
        ''' Fax and EMail. All thirteen aliases must appear in the same order in both SELECT levels.
        ''' </summary>
        Private Function GetView70() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TRInstitutes", "
    SELECT VALUE -- Constructing TRInstitutes
        [BayanModel.Store.TRInstitutes](T1.TRInstitutes_ClusterCode, T1.TRInstitutes_PropertyCode, T1.TRInstitutes_InstituteCode, T1.TRInstitutes_InstituteName, T1.TRInstitutes_InstituteNameAlternate, T1.TRInstitutes_CountryCode, T1.TRInstitutes_City, T1.TRInstitutes_Address, T1.TRInstitutes_POBox, T1.TRInstitutes_PostalCode, T1.TRInstitutes_Phone, T1.TRInstitutes_Fax, T1.TRInstitutes_EMail)
    FROM (
        SELECT 
            T.ClusterCode AS TRInstitutes_ClusterCode, 
            T.PropertyCode AS TRInstitutes_PropertyCode, 
            T.InstituteCode AS TRInstitutes_InstituteCode, 
            T.InstituteName AS TRInstitutes_InstituteName, 
            T.InstituteNameAlternate AS TRInstitutes_InstituteNameAlternate, 
            T.CountryCode AS TRInstitutes_CountryCode, 
            T.City AS TRInstitutes_City, 
            T.Address AS TRInstitutes_Address, 
            T.POBox AS TRInstitutes_POBox, 
            T.PostalCode AS TRInstitutes_PostalCode, 
            T.Phone AS TRInstitutes_Phone, 
            T.Fax AS TRInstitutes_Fax, 
            T.EMail AS TRInstitutes_EMail, 
            True AS _from0
        FROM BayanEntities.TRInstitutes AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' TROccupationTrainingNeeds has four arguments, OccupationCode and CourseCode after the
        ''' scope pair. It is the last view in the class.
        ''' </summary>
        Private Function GetView71() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TROccupationTrainingNeeds", "
    SELECT VALUE -- Constructing TROccupationTrainingNeeds
        [BayanModel.Store.TROccupationTrainingNeeds](T1.TROccupationTrainingNeeds_ClusterCode, T1.TROccupationTrainingNeeds_PropertyCode, T1.TROccupationTrainingNeeds_OccupationCode, T1.TROccupationTrainingNeeds_CourseCode)
    FROM (
        SELECT 
            T.ClusterCode AS TROccupationTrainingNeeds_ClusterCode, 
            T.PropertyCode AS TROccupationTrainingNeeds_PropertyCode, 
            T.OccupationCode AS TROccupationTrainingNeeds_OccupationCode, 
            T.CourseCode AS TROccupationTrainingNeeds_CourseCode, 
            True AS _from0
        FROM BayanEntities.TROccupationTrainingNeeds AS T
    ) AS T1")
            Return result
        End Function
        
    End Class
    
End Namespace
