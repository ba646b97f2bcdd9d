' Supplies the Entity Framework with pre-built Entity SQL mapping views for twenty-two store
' tables, numbered GetView159 through GetView180, in this part of a partial EntityViewContainer.
' Each method returns a pair: the store extent name in DaltedexModelStoreContainer, and a query
' that reads the matching conceptual set in DaltedexEntities and builds the DaltedexModel.Store
' row type from it. Every query has the same two layers. An inner SELECT renames each property
' with a table-name prefix and adds the constant _from0, and an outer SELECT VALUE feeds the
' renamed columns to the store type constructor. The methods share no fields and touch no
' database, so they can be called in any order and any number of times.
Imports System.Data.Mapping

Namespace Daltedex.Entities.Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits EntityViewContainer

        ''' <summary>
        ''' Each GetViewN returns one mapping view. The key is the full name of a store extent, and
        ''' the framework finds a view by that key alone, so it must match the extent name in
        ''' DaltedexModelStoreContainer exactly. The value is the Entity SQL that builds that table's
        ''' rows from the conceptual set. The framework also checks these views against hash values
        ''' held by this container, so a hand edit to any view string only works if those hashes are
        ''' brought into line with it.
        ''' </summary>
        Private Function GetView159() As KeyValuePair(Of String, String)
            ' A named type constructor in Entity SQL takes its arguments by position in the member
            ' order of DaltedexModel.Store.MIClassAges, not by name. Reordering them would write
            ' values into the wrong columns. The inner query has no WHERE clause, so every
            ' MIClassAges entity becomes exactly one row here with its values, nulls included,
            ' copied as they are. The _from0 column is selected but never passed to the
            ' constructor; with one source set it is always True.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.MIClassAges", "
    SELECT VALUE -- Constructing MIClassAges
        [DaltedexModel.Store.MIClassAges](T1.MIClassAges_ClusterCode, T1.MIClassAges_PropertyCode, T1.MIClassAges_MIClassCode, T1.MIClassAges_AgeLimit, T1.MIClassAges_ServiceYears, T1.MIClassAges_EmployeeShare, T1.MIClassAges_EmployerShare, T1.MIClassAges_DIEmployeeShare, T1.MIClassAges_DIEmployerShare, T1.MIClassAges_OIEmployeeShare, T1.MIClassAges_OIEmployerShare)
    FROM (
        SELECT 
            T.ClusterCode AS MIClassAges_ClusterCode, 
            T.PropertyCode AS MIClassAges_PropertyCode, 
            T.MIClassCode AS MIClassAges_MIClassCode, 
            T.AgeLimit AS MIClassAges_AgeLimit, 
            T.ServiceYears AS MIClassAges_ServiceYears, 
            T.EmployeeShare AS MIClassAges_EmployeeShare, 
            T.EmployerShare AS MIClassAges_EmployerShare, 
            T.DIEmployeeShare AS MIClassAges_DIEmployeeShare, 
            T.DIEmployerShare AS MIClassAges_DIEmployerShare, 
            T.OIEmployeeShare AS MIClassAges_OIEmployeeShare, 
            T.OIEmployerShare AS MIClassAges_OIEmployerShare, 
            True AS _from0
        FROM DaltedexEntities.MIClassAges AS T
    ) AS T1")
            ' The pair is created anew on every call, so the method has no side effects. Calling
            ' it twice yields equal but separate values.
            Return result
        End Function

        ''' <summary>
        ''' Maps the MIClassDependants conceptual set one-to-one onto its store table, using the
        ''' same two-layer query shape as the MIClassAges view.
        ''' </summary>
        Private Function GetView160() As KeyValuePair(Of String, String)
            ' The shape matches MIClassAges except that DependantCode sits fourth, between
            ' MIClassCode and AgeLimit, for twelve constructor arguments in all. A column added
            ' here must go into both the inner select list and the constructor call, at the same
            ' position the store type declares it, or every later argument shifts by one.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.MIClassDependants", "
    SELECT VALUE -- Constructing MIClassDependants
        [DaltedexModel.Store.MIClassDependants](T1.MIClassDependants_ClusterCode, T1.MIClassDependants_PropertyCode, T1.MIClassDependants_MIClassCode, T1.MIClassDependants_DependantCode, T1.MIClassDependants_AgeLimit, T1.MIClassDependants_ServiceYears, T1.MIClassDependants_EmployeeShare, T1.MIClassDependants_EmployerShare, T1.MIClassDependants_DIEmployeeShare, T1.MIClassDependants_DIEmployerShare, T1.MIClassDependants_OIEmployeeShare, T1.MIClassDependants_OIEmployerShare)
    FROM (
        SELECT 
            T.ClusterCode AS MIClassDependants_ClusterCode, 
            T.PropertyCode AS MIClassDependants_PropertyCode, 
            T.MIClassCode AS MIClassDependants_MIClassCode, 
            T.DependantCode AS MIClassDependants_DependantCode, 
            T.AgeLimit AS MIClassDependants_AgeLimit, 
            T.ServiceYears AS MIClassDependants_ServiceYears, 
            T.EmployeeShare AS MIClassDependants_EmployeeShare, 
            T.EmployerShare AS MIClassDependants_EmployerShare, 
            T.DIEmployeeShare AS MIClassDependants_DIEmployeeShare, 
            T.DIEmployerShare AS MIClassDependants_DIEmployerShare, 
            T.OIEmployeeShare AS MIClassDependants_OIEmployeeShare, 
            T.OIEmployerShare AS MIClassDependants_OIEmployerShare, 
            True AS _from0
        FROM DaltedexEntities.MIClassDependants AS T
    ) AS T1")
            ' Returns the extent-name and query pair unchanged; any caching is left to whoever
            ' calls this method.
            Return result
        End Function

        ''' <summary>
        ''' Maps the MIClasses conceptual set onto its store table, five columns per row.
        ''' </summary>
        Private Function GetView161() As KeyValuePair(Of String, String)
            ' Both MIClassName and MIClassNameAlternate are copied into the fourth and fifth
            ' constructor positions as stored. The view neither falls back from one name to the
            ' other nor fills an empty value.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.MIClasses", "
    SELECT VALUE -- Constructing MIClasses
        [DaltedexModel.Store.MIClasses](T1.MIClasses_ClusterCode, T1.MIClasses_PropertyCode, T1.MIClasses_MIClassCode, T1.MIClasses_MIClassName, T1.MIClasses_MIClassNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS MIClasses_ClusterCode, 
            T.PropertyCode AS MIClasses_PropertyCode, 
            T.MIClassCode AS MIClasses_MIClassCode, 
            T.MIClassName AS MIClasses_MIClassName, 
            T.MIClassNameAlternate AS MIClasses_MIClassNameAlternate, 
            True AS _from0
        FROM DaltedexEntities.MIClasses AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the MIClassExceptions conceptual set onto its store table, eight columns per row.
        ''' </summary>
        Private Function GetView162() As KeyValuePair(Of String, String)
            ' RuleNumber is the fourth argument, right after the three code columns that it shares
            ' with the other MIClass views. DiscountPercent and FullyCoveredByEmployee are copied
            ' without any check that only one of them applies, so a row may carry both.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.MIClassExceptions", "
    SELECT VALUE -- Constructing MIClassExceptions
        [DaltedexModel.Store.MIClassExceptions](T1.MIClassExceptions_ClusterCode, T1.MIClassExceptions_PropertyCode, T1.MIClassExceptions_MIClassCode, T1.MIClassExceptions_RuleNumber, T1.MIClassExceptions_DependantRelationCode, T1.MIClassExceptions_DependantNumberBase, T1.MIClassExceptions_DiscountPercent, T1.MIClassExceptions_FullyCoveredByEmployee)
    FROM (
        SELECT 
            T.ClusterCode AS MIClassExceptions_ClusterCode, 
            T.PropertyCode AS MIClassExceptions_PropertyCode, 
            T.MIClassCode AS MIClassExceptions_MIClassCode, 
            T.RuleNumber AS MIClassExceptions_RuleNumber, 
            T.DependantRelationCode AS MIClassExceptions_DependantRelationCode, 
            T.DependantNumberBase AS MIClassExceptions_DependantNumberBase, 
            T.DiscountPercent AS MIClassExceptions_DiscountPercent, 
            T.FullyCoveredByEmployee AS MIClassExceptions_FullyCoveredByEmployee, 
            True AS _from0
        FROM DaltedexEntities.MIClassExceptions AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the SCPointRules conceptual set onto its store table, five columns per row.
        ''' </summary>
        Private Function GetView163() As KeyValuePair(Of String, String)
            ' The salary bounds are passed through unchanged. For example, an entity with
            ' StartBasicSalary 1000, EndBasicSalary 2000 and SCPoints 5 becomes a store row
            ' holding 1000, 2000 and 5 in positions three to five. The view applies no ordering or
            ' overlap rule between the bounds of different rows.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.SCPointRules", "
    SELECT VALUE -- Constructing SCPointRules
        [DaltedexModel.Store.SCPointRules](T1.SCPointRules_ClusterCode, T1.SCPointRules_PropertyCode, T1.SCPointRules_StartBasicSalary, T1.SCPointRules_EndBasicSalary, T1.SCPointRules_SCPoints)
    FROM (
        SELECT 
            T.ClusterCode AS SCPointRules_ClusterCode, 
            T.PropertyCode AS SCPointRules_PropertyCode, 
            T.StartBasicSalary AS SCPointRules_StartBasicSalary, 
            T.EndBasicSalary AS SCPointRules_EndBasicSalary, 
            T.SCPoints AS SCPointRules_SCPoints, 
            True AS _from0
        FROM DaltedexEntities.SCPointRules AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the EmployeeTicketBalances conceptual set onto its store table, five columns per
        ''' row.
        ''' </summary>
        Private Function GetView164() As KeyValuePair(Of String, String)
            ' CurrentBalance is copied as stored. The view does not rebuild it from the
            ' MonthlyPayrollTickets rows, so the two tables only agree if the code that writes
            ' them keeps them in step.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.EmployeeTicketBalances", "
    SELECT VALUE -- Constructing EmployeeTicketBalances
        [DaltedexModel.Store.EmployeeTicketBalances](T1.EmployeeTicketBalances_ClusterCode, T1.EmployeeTicketBalances_PropertyCode, T1.EmployeeTicketBalances_EmployeeNumber, T1.EmployeeTicketBalances_AgeGroupCode, T1.EmployeeTicketBalances_CurrentBalance)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeTicketBalances_ClusterCode, 
            T.PropertyCode AS EmployeeTicketBalances_PropertyCode, 
            T.EmployeeNumber AS EmployeeTicketBalances_EmployeeNumber, 
            T.AgeGroupCode AS EmployeeTicketBalances_AgeGroupCode, 
            T.CurrentBalance AS EmployeeTicketBalances_CurrentBalance, 
            True AS _from0
        FROM DaltedexEntities.EmployeeTicketBalances AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the LoanInstallments conceptual set onto its store table, seven columns per row.
        ''' </summary>
        Private Function GetView165() As KeyValuePair(Of String, String)
            ' InstallmentPayrollMonth, InstallmentAmount and PaidAmount are copied individually.
            ' The view does not compare PaidAmount with InstallmentAmount, and it does not join to
            ' Loans, so an installment row passes through whatever its parent loan holds.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.LoanInstallments", "
    SELECT VALUE -- Constructing LoanInstallments
        [DaltedexModel.Store.LoanInstallments](T1.LoanInstallments_ClusterCode, T1.LoanInstallments_PropertyCode, T1.LoanInstallments_LoanID, T1.LoanInstallments_InstallmentNumber, T1.LoanInstallments_InstallmentPayrollMonth, T1.LoanInstallments_InstallmentAmount, T1.LoanInstallments_PaidAmount)
    FROM (
        SELECT 
            T.ClusterCode AS LoanInstallments_ClusterCode, 
            T.PropertyCode AS LoanInstallments_PropertyCode, 
            T.LoanID AS LoanInstallments_LoanID, 
            T.InstallmentNumber AS LoanInstallments_InstallmentNumber, 
            T.InstallmentPayrollMonth AS LoanInstallments_InstallmentPayrollMonth, 
            T.InstallmentAmount AS LoanInstallments_InstallmentAmount, 
            T.PaidAmount AS LoanInstallments_PaidAmount, 
            True AS _from0
        FROM DaltedexEntities.LoanInstallments AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the LoanPayments conceptual set onto its store table, nine columns per row.
        ''' </summary>
        Private Function GetView166() As KeyValuePair(Of String, String)
            ' The key columns run LoanID, InstallmentNumber, PaymentNumber, in that order, in the
            ' second through fifth positions after ClusterCode and PropertyCode. IsCashPayment is
            ' last. Swapping two same-typed arguments such as InstallmentNumber and PaymentNumber
            ' would still compile as Entity SQL but would store each value in the other's column.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.LoanPayments", "
    SELECT VALUE -- Constructing LoanPayments
        [DaltedexModel.Store.LoanPayments](T1.LoanPayments_ClusterCode, T1.LoanPayments_PropertyCode, T1.LoanPayments_LoanID, T1.LoanPayments_InstallmentNumber, T1.LoanPayments_PaymentNumber, T1.LoanPayments_PaymentDate, T1.LoanPayments_PayrollMonth, T1.LoanPayments_PaymentAmount, T1.LoanPayments_IsCashPayment)
    FROM (
        SELECT 
            T.ClusterCode AS LoanPayments_ClusterCode, 
            T.PropertyCode AS LoanPayments_PropertyCode, 
            T.LoanID AS LoanPayments_LoanID, 
            T.InstallmentNumber AS LoanPayments_InstallmentNumber, 
            T.PaymentNumber AS LoanPayments_PaymentNumber, 
            T.PaymentDate AS LoanPayments_PaymentDate, 
            T.PayrollMonth AS LoanPayments_PayrollMonth, 
            T.PaymentAmount AS LoanPayments_PaymentAmount, 
            T.IsCashPayment AS LoanPayments_IsCashPayment, 
            True AS _from0
        FROM DaltedexEntities.LoanPayments AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the Loans conceptual set onto its store table, twelve columns per row.
        ''' </summary>
        Private Function GetView167() As KeyValuePair(Of String, String)
            ' Amounts are copied, not derived. For example, a loan with LoanAmount 1200,
            ' PaidAmount 300 and RemainingAmount 900 reaches the table with exactly those three
            ' numbers, because nothing here computes RemainingAmount from the other two.
            ' WFRequestID is the final argument and is copied even when null.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.Loans", "
    SELECT VALUE -- Constructing Loans
        [DaltedexModel.Store.Loans](T1.Loans_ClusterCode, T1.Loans_PropertyCode, T1.Loans_LoanID, T1.Loans_EmployeeNumber, T1.Loans_LoanTypeID, T1.Loans_FirstInstallmentMonth, T1.Loans_LoanAmount, T1.Loans_MonthlyInstallmentAmount, T1.Loans_PaidAmount, T1.Loans_RemainingAmount, T1.Loans_Active, T1.Loans_WFRequestID)
    FROM (
        SELECT 
            T.ClusterCode AS Loans_ClusterCode, 
            T.PropertyCode AS Loans_PropertyCode, 
            T.LoanID AS Loans_LoanID, 
            T.EmployeeNumber AS Loans_EmployeeNumber, 
            T.LoanTypeID AS Loans_LoanTypeID, 
            T.FirstInstallmentMonth AS Loans_FirstInstallmentMonth, 
            T.LoanAmount AS Loans_LoanAmount, 
            T.MonthlyInstallmentAmount AS Loans_MonthlyInstallmentAmount, 
            T.PaidAmount AS Loans_PaidAmount, 
            T.RemainingAmount AS Loans_RemainingAmount, 
            T.Active AS Loans_Active, 
            T.WFRequestID AS Loans_WFRequestID, 
            True AS _from0
        FROM DaltedexEntities.Loans AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the MonthlyPayrollTickets conceptual set onto its store table, ten columns per row.
        ''' </summary>
        Private Function GetView168() As KeyValuePair(Of String, String)
            ' CloseBalance is taken from the entity as stored. The view computes nothing from
            ' OpenBalance, Added, Taken or Adjustment, so all five balance columns must be kept in
            ' the same constructor order.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.MonthlyPayrollTickets", "
    SELECT VALUE -- Constructing MonthlyPayrollTickets
        [DaltedexModel.Store.MonthlyPayrollTickets](T1.MonthlyPayrollTickets_ClusterCode, T1.MonthlyPayrollTickets_PropertyCode, T1.MonthlyPayrollTickets_PayMonth, T1.MonthlyPayrollTickets_EmployeeNumber, T1.MonthlyPayrollTickets_AgeGroupCode, T1.MonthlyPayrollTickets_OpenBalance, T1.MonthlyPayrollTickets_Added, T1.MonthlyPayrollTickets_Taken, T1.MonthlyPayrollTickets_Adjustment, T1.MonthlyPayrollTickets_CloseBalance)
    FROM (
        SELECT 
            T.ClusterCode AS MonthlyPayrollTickets_ClusterCode, 
            T.PropertyCode AS MonthlyPayrollTickets_PropertyCode, 
            T.PayMonth AS MonthlyPayrollTickets_PayMonth, 
            T.EmployeeNumber AS MonthlyPayrollTickets_EmployeeNumber, 
            T.AgeGroupCode AS MonthlyPayrollTickets_AgeGroupCode, 
            T.OpenBalance AS MonthlyPayrollTickets_OpenBalance, 
            T.Added AS MonthlyPayrollTickets_Added, 
            T.Taken AS MonthlyPayrollTickets_Taken, 
            T.Adjustment AS MonthlyPayrollTickets_Adjustment, 
            T.CloseBalance AS MonthlyPayrollTickets_CloseBalance, 
            True AS _from0
        FROM DaltedexEntities.MonthlyPayrollTickets AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the conceptual set WFRequestTypeSetups onto the store extent WFRequestTypeSetup.
        ''' This is the one view in this group where the two names differ, so neither name can be
        ''' copied from the other when editing.
        ''' </summary>
        Private Function GetView169() As KeyValuePair(Of String, String)
            ' Unlike most views here, RequestTypeID comes before PropertyCode in the constructor.
            ' That follows the store type's member order, so PropertyCode is the third argument,
            ' not the second.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.WFRequestTypeSetup", "
    SELECT VALUE -- Constructing WFRequestTypeSetup
        [DaltedexModel.Store.WFRequestTypeSetup](T1.WFRequestTypeSetup_ClusterCode, T1.WFRequestTypeSetup_RequestTypeID, T1.WFRequestTypeSetup_PropertyCode, T1.WFRequestTypeSetup_PostingRoleID, T1.WFRequestTypeSetup_SignalingRoleID)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestTypeSetup_ClusterCode, 
            T.RequestTypeID AS WFRequestTypeSetup_RequestTypeID, 
            T.PropertyCode AS WFRequestTypeSetup_PropertyCode, 
            T.PostingRoleID AS WFRequestTypeSetup_PostingRoleID, 
            T.SignalingRoleID AS WFRequestTypeSetup_SignalingRoleID, 
            True AS _from0
        FROM DaltedexEntities.WFRequestTypeSetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the PermissionGroups conceptual set onto its store table, seven columns per row.
        ''' </summary>
        Private Function GetView170() As KeyValuePair(Of String, String)
            ' GroupFlags and GroupMenuRights are copied as whole values in the last two positions.
            ' The view does not split or interpret them.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.PermissionGroups", "
    SELECT VALUE -- Constructing PermissionGroups
        [DaltedexModel.Store.PermissionGroups](T1.PermissionGroups_ClusterCode, T1.PermissionGroups_PropertyCode, T1.PermissionGroups_GroupID, T1.PermissionGroups_GroupName, T1.PermissionGroups_GroupNameAlternate, T1.PermissionGroups_GroupFlags, T1.PermissionGroups_GroupMenuRights)
    FROM (
        SELECT 
            T.ClusterCode AS PermissionGroups_ClusterCode, 
            T.PropertyCode AS PermissionGroups_PropertyCode, 
            T.GroupID AS PermissionGroups_GroupID, 
            T.GroupName AS PermissionGroups_GroupName, 
            T.GroupNameAlternate AS PermissionGroups_GroupNameAlternate, 
            T.GroupFlags AS PermissionGroups_GroupFlags, 
            T.GroupMenuRights AS PermissionGroups_GroupMenuRights, 
            True AS _from0
        FROM DaltedexEntities.PermissionGroups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the PermissionGroupSystemSettings conceptual set onto its store table, five columns
        ''' per row.
        ''' </summary>
        Private Function GetView171() As KeyValuePair(Of String, String)
            ' Same shape as RoleSystemSettings apart from GroupID in the third position. A change
            ' to DashboardSettings handling in one of these views does not carry over to the
            ' others, because each view string is independent.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.PermissionGroupSystemSettings", "
    SELECT VALUE -- Constructing PermissionGroupSystemSettings
        [DaltedexModel.Store.PermissionGroupSystemSettings](T1.PermissionGroupSystemSettings_ClusterCode, T1.PermissionGroupSystemSettings_PropertyCode, T1.PermissionGroupSystemSettings_GroupID, T1.PermissionGroupSystemSettings_SystemCode, T1.PermissionGroupSystemSettings_DashboardSettings)
    FROM (
        SELECT 
            T.ClusterCode AS PermissionGroupSystemSettings_ClusterCode, 
            T.PropertyCode AS PermissionGroupSystemSettings_PropertyCode, 
            T.GroupID AS PermissionGroupSystemSettings_GroupID, 
            T.SystemCode AS PermissionGroupSystemSettings_SystemCode, 
            T.DashboardSettings AS PermissionGroupSystemSettings_DashboardSettings, 
            True AS _from0
        FROM DaltedexEntities.PermissionGroupSystemSettings AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the RoleSystemSettings conceptual set onto its store table, five columns per row,
        ''' keyed by RoleID instead of a group.
        ''' </summary>
        Private Function GetView172() As KeyValuePair(Of String, String)
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.RoleSystemSettings", "
    SELECT VALUE -- Constructing RoleSystemSettings
        [DaltedexModel.Store.RoleSystemSettings](T1.RoleSystemSettings_ClusterCode, T1.RoleSystemSettings_PropertyCode, T1.RoleSystemSettings_RoleID, T1.RoleSystemSettings_SystemCode, T1.RoleSystemSettings_DashboardSettings)
    FROM (
        SELECT 
            T.ClusterCode AS RoleSystemSettings_ClusterCode, 
            T.PropertyCode AS RoleSystemSettings_PropertyCode, 
            T.RoleID AS RoleSystemSettings_RoleID, 
            T.SystemCode AS RoleSystemSettings_SystemCode, 
            T.DashboardSettings AS RoleSystemSettings_DashboardSettings, 
            True AS _from0
        FROM DaltedexEntities.RoleSystemSettings AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the UserEmployeeTypes conceptual set onto its store table, seven columns per row.
        ''' </summary>
        Private Function GetView173() As KeyValuePair(Of String, String)
            ' UserID comes second and PropertyCode third, which reverses the order used by the
            ' property-first views. The three Can flags are copied independently, so the view
            ' allows any combination of them, such as CanModifySalaries true with CanViewSalaries
            ' false.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.UserEmployeeTypes", "
    SELECT VALUE -- Constructing UserEmployeeTypes
        [DaltedexModel.Store.UserEmployeeTypes](T1.UserEmployeeTypes_ClusterCode, T1.UserEmployeeTypes_UserID, T1.UserEmployeeTypes_PropertyCode, T1.UserEmployeeTypes_EmployeeTypeCode, T1.UserEmployeeTypes_CanViewSalaries, T1.UserEmployeeTypes_CanModifySalaries, T1.UserEmployeeTypes_CanAddSalaries)
    FROM (
        SELECT 
            T.ClusterCode AS UserEmployeeTypes_ClusterCode, 
            T.UserID AS UserEmployeeTypes_UserID, 
            T.PropertyCode AS UserEmployeeTypes_PropertyCode, 
            T.EmployeeTypeCode AS UserEmployeeTypes_EmployeeTypeCode, 
            T.CanViewSalaries AS UserEmployeeTypes_CanViewSalaries, 
            T.CanModifySalaries AS UserEmployeeTypes_CanModifySalaries, 
            T.CanAddSalaries AS UserEmployeeTypes_CanAddSalaries, 
            True AS _from0
        FROM DaltedexEntities.UserEmployeeTypes AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the UserPasswords conceptual set onto its store table, four columns per row, with
        ''' no PropertyCode column.
        ''' </summary>
        Private Function GetView174() As KeyValuePair(Of String, String)
            ' Each entity yields one row, so several ChangeDate entries for the same UserID become
            ' several store rows. Nothing here keeps only the latest entry.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.UserPasswords", "
    SELECT VALUE -- Constructing UserPasswords
        [DaltedexModel.Store.UserPasswords](T1.UserPasswords_ClusterCode, T1.UserPasswords_UserID, T1.UserPasswords_ChangeDate, T1.UserPasswords_Password)
    FROM (
        SELECT 
            T.ClusterCode AS UserPasswords_ClusterCode, 
            T.UserID AS UserPasswords_UserID, 
            T.ChangeDate AS UserPasswords_ChangeDate, 
            T.Password AS UserPasswords_Password, 
            True AS _from0
        FROM DaltedexEntities.UserPasswords AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the UserProperties conceptual set onto its store table, six columns per row.
        ''' </summary>
        Private Function GetView175() As KeyValuePair(Of String, String)
            ' GroupID is copied without a join to PermissionGroups, so the view does not require
            ' the group to exist.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.UserProperties", "
    SELECT VALUE -- Constructing UserProperties
        [DaltedexModel.Store.UserProperties](T1.UserProperties_ClusterCode, T1.UserProperties_UserID, T1.UserProperties_PropertyCode, T1.UserProperties_GroupID, T1.UserProperties_UserFlags, T1.UserProperties_UserMenuRights)
    FROM (
        SELECT 
            T.ClusterCode AS UserProperties_ClusterCode, 
            T.UserID AS UserProperties_UserID, 
            T.PropertyCode AS UserProperties_PropertyCode, 
            T.GroupID AS UserProperties_GroupID, 
            T.UserFlags AS UserProperties_UserFlags, 
            T.UserMenuRights AS UserProperties_UserMenuRights, 
            True AS _from0
        FROM DaltedexEntities.UserProperties AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the UserPropertyRoles conceptual set onto its store table, six columns per row.
        ''' </summary>
        Private Function GetView176() As KeyValuePair(Of String, String)
            ' StartDate and EndDate are copied as they are, nulls included. The view neither
            ' filters by the current date nor requires StartDate to precede EndDate.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.UserPropertyRoles", "
    SELECT VALUE -- Constructing UserPropertyRoles
        [DaltedexModel.Store.UserPropertyRoles](T1.UserPropertyRoles_ClusterCode, T1.UserPropertyRoles_UserID, T1.UserPropertyRoles_PropertyCode, T1.UserPropertyRoles_RoleID, T1.UserPropertyRoles_StartDate, T1.UserPropertyRoles_EndDate)
    FROM (
        SELECT 
            T.ClusterCode AS UserPropertyRoles_ClusterCode, 
            T.UserID AS UserPropertyRoles_UserID, 
            T.PropertyCode AS UserPropertyRoles_PropertyCode, 
            T.RoleID AS UserPropertyRoles_RoleID, 
            T.StartDate AS UserPropertyRoles_StartDate, 
            T.EndDate AS UserPropertyRoles_EndDate, 
            True AS _from0
        FROM DaltedexEntities.UserPropertyRoles AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the Users conceptual set onto its store table, the widest view in this group at
        ''' twenty-one columns per row.
        ''' </summary>
        Private Function GetView177() As KeyValuePair(Of String, String)
            ' With twenty-one positional arguments, this constructor call is the easiest one to
            ' misalign. A column added or removed must be changed in the inner select and in the
            ' constructor at the same position, and the extra columns between Active and
            ' EmployeeNumber must keep the store type's order.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.Users", "
    SELECT VALUE -- Constructing Users
        [DaltedexModel.Store.Users](T1.Users_ClusterCode, T1.Users_UserID, T1.Users_UserName, T1.Users_UserNameAlternate, T1.Users_LoginName, T1.Users_LoginPassword, T1.Users_DefaultLanguageCode, T1.Users_DefaultPropertyCode, T1.Users_DefaultUnitID, T1.Users_Active, T1.Users_Blocked, T1.Users_PasswordNeverExpires, T1.Users_PasswordExpired, T1.Users_PasswordLastChangeDate, T1.Users_Signature, T1.Users_PasswordRetriesCount, T1.Users_LastFailedLogin, T1.Users_Email, T1.Users_ProfilePhoto, T1.Users_LastLoginDate, T1.Users_EmployeeNumber)
    FROM (
        SELECT 
            T.ClusterCode AS Users_ClusterCode, 
            T.UserID AS Users_UserID, 
            T.UserName AS Users_UserName, 
            T.UserNameAlternate AS Users_UserNameAlternate, 
            T.LoginName AS Users_LoginName, 
            T.LoginPassword AS Users_LoginPassword, 
            T.DefaultLanguageCode AS Users_DefaultLanguageCode, 
            T.DefaultPropertyCode AS Users_DefaultPropertyCode, 
            T.DefaultUnitID AS Users_DefaultUnitID, 
            T.Active AS Users_Active, 
            T.Blocked AS Users_Blocked, 
            T.PasswordNeverExpires AS Users_PasswordNeverExpires, 
            T.PasswordExpired AS Users_PasswordExpired, 
            T.PasswordLastChangeDate AS Users_PasswordLastChangeDate, 
            T.Signature AS Users_Signature, 
            T.PasswordRetriesCount AS Users_PasswordRetriesCount, 
            T.LastFailedLogin AS Users_LastFailedLogin, 
            T.Email AS Users_Email, 
            T.ProfilePhoto AS Users_ProfilePhoto, 
            T.LastLoginDate AS Users_LastLoginDate, 
            T.EmployeeNumber AS Users_EmployeeNumber, 
            True AS _from0
        FROM DaltedexEntities.Users AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the UserSystemSettings conceptual set onto its store table, four columns per row,
        ''' with no PropertyCode.
        ''' </summary>
        Private Function GetView178() As KeyValuePair(Of String, String)
            ' Unlike the group and role settings views, rows here are keyed only by ClusterCode,
            ' UserID and SystemCode, so DashboardSettings is the fourth and last argument.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.UserSystemSettings", "
    SELECT VALUE -- Constructing UserSystemSettings
        [DaltedexModel.Store.UserSystemSettings](T1.UserSystemSettings_ClusterCode, T1.UserSystemSettings_UserID, T1.UserSystemSettings_SystemCode, T1.UserSystemSettings_DashboardSettings)
    FROM (
        SELECT 
            T.ClusterCode AS UserSystemSettings_ClusterCode, 
            T.UserID AS UserSystemSettings_UserID, 
            T.SystemCode AS UserSystemSettings_SystemCode, 
            T.DashboardSettings AS UserSystemSettings_DashboardSettings, 
            True AS _from0
        FROM DaltedexEntities.UserSystemSettings AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the UserUnits conceptual set onto its store table, four columns per row. Each row
        ''' is a pure link between a user and a unit within a property.
        ''' </summary>
        Private Function GetView179() As KeyValuePair(Of String, String)
            ' All four columns are identifiers, so a row carries no payload beyond the link. The
            ' view copies every link as stored, with no join to check that the unit exists.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.UserUnits", "
    SELECT VALUE -- Constructing UserUnits
        [DaltedexModel.Store.UserUnits](T1.UserUnits_ClusterCode, T1.UserUnits_UserID, T1.UserUnits_PropertyCode, T1.UserUnits_UnitID)
    FROM (
        SELECT 
            T.ClusterCode AS UserUnits_ClusterCode, 
            T.UserID AS UserUnits_UserID, 
            T.PropertyCode AS UserUnits_PropertyCode, 
            T.UnitID AS UserUnits_UnitID, 
            True AS _from0
        FROM DaltedexEntities.UserUnits AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Maps the LoanTypes conceptual set onto its store table, six columns per row.
        ''' </summary>
        Private Function GetView180() As KeyValuePair(Of String, String)
            ' DeductionCode is the final argument and is copied as stored. The view does not look
            ' it up against any deduction table.
            Dim result As New KeyValuePair(Of String, String)("DaltedexModelStoreContainer.LoanTypes", "
    SELECT VALUE -- Constructing LoanTypes
        [DaltedexModel.Store.LoanTypes](T1.LoanTypes_ClusterCode, T1.LoanTypes_PropertyCode, T1.LoanTypes_LoanTypeID, T1.LoanTypes_LoanTypeName, T1.LoanTypes_LoanTypeNameAlternate, T1.LoanTypes_DeductionCode)
    FROM (
        SELECT 
            T.ClusterCode AS LoanTypes_ClusterCode, 
            T.PropertyCode AS LoanTypes_PropertyCode, 
            T.LoanTypeID AS LoanTypes_LoanTypeID, 
            T.LoanTypeName AS LoanTypes_LoanTypeName, 
            T.LoanTypeNameAlternate AS LoanTypes_LoanTypeNameAlternate, 
            T.DeductionCode AS LoanTypes_DeductionCode, 
            True AS _from0
        FROM DaltedexEntities.LoanTypes AS T
    ) AS T1")
            Return result
        End Function

    End Class
End Namespace
