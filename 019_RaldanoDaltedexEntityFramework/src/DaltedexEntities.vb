Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports Raldano.Daltedex.Entities

''' <summary>
''' The Entity Framework 6 context of the Daltedex line. Like BayanEntities it is database-first:
''' the model comes from the metadata (DaltedexModel.csdl|.ssdl|.msl) that the connection string
''' names, and each set below is an entity set of that model.
''' </summary>
Partial Public Class DaltedexEntities
    Inherits DbContext

    ''' <summary>
    ''' Lets a caller choose the database at run time rather than the fixed config entry the
    ''' parameterless constructor uses; the string goes to DbContext unchanged, with no check here.
    ''' </summary>
    Public Sub New(pmEFConnStr As String)
        ' A "name=" lookup or a full EF connection string.
        MyBase.New(pmEFConnStr)
    End Sub

    ''' <summary>
    ''' The application config file must hold a connection string named DaltedexEntities, and that
    ''' string must name the model metadata, or the context cannot load its model.
    ''' </summary>
    Public Sub New()
        ' Looks the connection string up by this name in the application config file.
        MyBase.New("name=DaltedexEntities")
    End Sub

    ''' <summary>
    ''' Entity Framework calls this only when it would build the model from the classes by
    ''' convention, as it would with a plain provider connection string; throwing makes such a
    ''' misconfigured string fail at once instead of producing a wrong model.
    ''' </summary>
    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        ' The model comes from the metadata named in the connection string, never from Code First.
        Throw New UnintentionalCodeFirstException()
    End Sub

#Region "DbSets"

    ''' <summary>
    ''' DbContext fills each public DbSet property when the context is constructed, so these are
    ''' never Nothing once the context exists; each one queries, adds and removes rows of one entity
    ''' type of the model.
    ''' </summary>
    Public Property AuditLogFields() As DbSet(Of AuditLogField)
    Public Property AuditLogHistories() As DbSet(Of AuditLogHistory)
    Public Property AuditLogTables() As DbSet(Of AuditLogTable)
    Public Property AuditLogs() As DbSet(Of AuditLog)
    Public Property BOSetups() As DbSet(Of BOSetup)
    Public Property BOTCodeSetups() As DbSet(Of BOTCodeSetup)
    Public Property BonusSalarySetups() As DbSet(Of BonusSalarySetup)
    Public Property ClusterPreferences() As DbSet(Of ClusterPreference)
    ''' <summary>
    ''' Entities such as VacationCostMode and WFRequestType carry a Cluster navigation; this set
    ''' queries the Cluster rows directly.
    ''' </summary>
    Public Property Clusters() As DbSet(Of Cluster)
    Public Property Companies() As DbSet(Of Company)
    Public Property ContractTypes() As DbSet(Of ContractType)
    Public Property Countries() As DbSet(Of Country)
    Public Property CourseTitles() As DbSet(Of CourseTitle)
    Public Property TagObjects() As DbSet(Of TagObject)
    Public Property Currencies() As DbSet(Of Currency)
    Public Property CustodyItems() As DbSet(Of CustodyItem)
    Public Property DependantTypes() As DbSet(Of DependantType)
    Public Property DependantTypesArrays() As DbSet(Of DependantTypesArray)
    Public Property EmployeeMovementGrades() As DbSet(Of EmployeeMovementGrade)
    Public Property EmployeeVacations() As DbSet(Of EmployeeVacation)
    Public Property MainSetups() As DbSet(Of MainSetup)
    Public Property MaritalStates() As DbSet(Of MaritalState)
    Public Property MealSetups() As DbSet(Of MealSetup)
    Public Property MedicalInsuranceSetups() As DbSet(Of MedicalInsuranceSetup)
    Public Property MovementReasons() As DbSet(Of MovementReason)
    Public Property PayrollSetups() As DbSet(Of PayrollSetup)
    Public Property SchoolTypes() As DbSet(Of SchoolType)
    Public Property ScouterLeaveTypes() As DbSet(Of ScouterLeaveType)
    Public Property ScouterSetups() As DbSet(Of ScouterSetup)
    Public Property ServiceChargeSetups() As DbSet(Of ServiceChargeSetup)
    Public Property SignificantAllowances() As DbSet(Of SignificantAllowance)
    Public Property SignificantDeductions() As DbSet(Of SignificantDeduction)
    Public Property SocialSecuritySetups() As DbSet(Of SocialSecuritySetup)
    Public Property SystemLanguages() As DbSet(Of SystemLanguage)
    Public Property SystemLexicons() As DbSet(Of SystemLexicon)
    Public Property TKDeviceTypes() As DbSet(Of TKDeviceType)
    Public Property TKDirections() As DbSet(Of TKDirection)
    Public Property TKShiftModes() As DbSet(Of TKShiftMode)
    Public Property TKShifts() As DbSet(Of TKShift)
    Public Property TKTransTypes() As DbSet(Of TKTransType)
    Public Property TRInstitutes() As DbSet(Of TRInstitute)
    Public Property TROverallEvaluations() As DbSet(Of TROverallEvaluation)
    Public Property TerminationReasons() As DbSet(Of TerminationReason)
    Public Property TicketClasses() As DbSet(Of TicketClass)
    Public Property TicketSectors() As DbSet(Of TicketSector)
    Public Property TicketSetups() As DbSet(Of TicketSetup)
    ''' <summary>
    ''' WFRequestType has no set in this list, yet it belongs to the model; its rows are reached
    ''' through navigation properties such as WFRequestTypeSetups or through Set(Of WFRequestType).
    ''' </summary>
    Public Property WFRequestTypeSetups() As DbSet(Of WFRequestTypeSetup)
    Public Property WFSetups() As DbSet(Of WFSetup)
    Public Property WorkPermits() As DbSet(Of WorkPermit)

#End Region

End Class
