' Exposes a database-first Entity Framework context whose DbSet properties give query and
' change-tracking access to the Bayan entity sets, plus helpers that read the conceptual model
' instead of the data. Each metadata helper unwraps the underlying ObjectContext, scans the
' C-space entity types in its MetadataWorkspace, and picks the one whose name matches the CLR type
' name case-insensitively. From that entity type it returns key member names, all member names, or
' a field's MaxLength facet. Construction needs an Entity Framework connection string carrying
' model metadata, and a serializer round-trip helper yields detached deep copies.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Metadata.Edm
Imports System.Data.Objects
Imports System.IO
Imports System.Linq.Expressions
Imports System.Runtime.Serialization
Imports Raldano.Bayan.Entities

Partial Public Class BayanEntities
    Inherits DbContext

    ''' <summary>
    ''' The argument goes straight to DbContext, so it may be a full connection string or the
    ''' "name=..." form that looks one up in configuration.
    ''' </summary>
    Public Sub New(pmEFConnStr As String)
        MyBase.New(pmEFConnStr)
    End Sub

    'Facets are accessed from the MEtadata repository
    'Some facets vary, therefore when an entity is found, the string name of the field is searched for to obtain the system name


#Region "Metadata Functions"

    ''' <summary>
    ''' Returns the Facet object itself, not its value, so callers read its Value; for a string
    ''' column declared with length 50 that Value is 50. The Facet argument is not consulted, and
    ''' the MaxLength facet is the one searched whatever is passed.
    ''' </summary>
    Function GetFieldFacet(ParameterType As Type, Facet As Factes, FieldName As String) As Object

        'It gets the entity type
        Dim oc As ObjectContext = DirectCast(Me, IObjectContextAdapter).ObjectContext

        ' Normalising lets " Code " match a member named "Code"; a Nothing FieldName throws a
        ' NullReferenceException here.
        FieldName = FieldName.Trim.ToLower

        ' Matching uses Name only, not the namespace, so two conceptual types whose names differ
        ' only by case or namespace make SingleOrDefault throw InvalidOperationException.
        Dim et As EntityType = (From m In oc.MetadataWorkspace.GetItems(Of EntityType)(DataSpace.CSpace)
                                Where m.Name.ToLower = ParameterType.Name.ToLower
                                Select m).SingleOrDefault

        If Not et Is Nothing Then

            ' Member names are compared lowercased on both sides, making the lookup
            ' case-insensitive like the type match above.
            Dim p As EdmMember = (From m In et.Members
                                  Where m.Name.ToLower = FieldName
                                  Select m).SingleOrDefault

            ' A member with no MaxLength facet yields Nothing from the inner query rather than an
            ' error.
            If Not p Is Nothing Then

                'Return specified facet
                ' In the context of field MaxLength is required, Other facets are not used
                Return (From f In p.TypeUsage.Facets
                       Where f.Name.ToLower = "MaxLength".ToLower).SingleOrDefault

            End If

        End If

        ' Reached when either the entity type or the member is not found, so Nothing covers both
        ' failures.
        Return Nothing

    End Function

    ''' <summary>
    ''' Same lookup as the Type overload but keyed on GetType(T).Name, with explicit Else branches
    ''' returning Nothing for an unknown type or field.
    ''' </summary>
    Function GetFieldFacet(Of T)(ByVal Facet As Factes,
                            ByVal FieldName As String) As Object

        'It gets the entity type
        Dim oc As ObjectContext = DirectCast(Me, IObjectContextAdapter).ObjectContext

        FieldName = FieldName.Trim.ToLower

        Dim entityType As EntityType = (From m In oc.MetadataWorkspace.GetItems(Of EntityType)(DataSpace.CSpace)
        Where m.Name.ToLower = GetType(T).Name.ToLower
        Select m).SingleOrDefault

        If Not entityType Is Nothing Then

            Dim p As EdmMember = (From m In entityType.Members
                                  Where m.Name.ToLower = FieldName
                                  Select m).SingleOrDefault

            If Not p Is Nothing Then

                'Return specified facet
                ' In the context of field MaxLength is required, Other facets are not used
                Return (From f In p.TypeUsage.Facets
                       Where f.Name.ToLower = "MaxLength".ToLower).SingleOrDefault
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Returns key member names in the order the model lists them, e.g. two names for a composite
    ''' key. T must be an entity in the model: when no type matches, et is Nothing and reading
    ''' KeyMembers throws NullReferenceException.
    ''' </summary>
    Function GetEntityKeys(Of T)() As List(Of String)

        Dim oc As ObjectContext = DirectCast(Me, IObjectContextAdapter).ObjectContext

        'Get the Entity type.
        Dim et As EntityType = (From m In oc.MetadataWorkspace.GetItems(Of EntityType)(DataSpace.CSpace)
        Where m.Name.ToLower = GetType(T).Name.ToLower
        Select m).SingleOrDefault

        'Get the entity key members.
        Dim membList As List(Of String) = (From m In et.KeyMembers
                    Select m.Name).ToList

        Return membList
    End Function

    ''' <summary>
    ''' Lists every member name of the entity type, navigation properties included, under the same
    ''' precondition that T names a model entity.
    ''' </summary>
    Function GetEntityMembers(Of T)() As List(Of String)

        Dim oc As ObjectContext = DirectCast(Me, IObjectContextAdapter).ObjectContext

        'Get the Entity type.
        Dim et As EntityType = (From m In oc.MetadataWorkspace.GetItems(Of EntityType)(DataSpace.CSpace)
        Where m.Name.ToLower = GetType(T).Name.ToLower
        Select m).SingleOrDefault

        Dim membList As List(Of String) = (From m In et.Members
                    Select m.Name).ToList

        Return membList
    End Function

#End Region

    'The function returns an object after serialization
    Function DataContractSerialization(Of T)(obj As T) As T

        ' The serializer is built from the runtime type, not T, so a derived instance is written
        ' with its own data contract; a Nothing obj throws here.
        Dim ser As New DataContractSerializer(obj.GetType)
        ' The stream is both written and then read back, holding the whole serialized graph in
        ' memory.
        Dim ms As New MemoryStream

        ser.WriteObject(ms, obj)

        'This step is required
        ms.Position = 0

        ' ReadObject builds a new object graph, so the result shares no references with obj and is
        ' not tracked by this context; the Object result is converted to T on return.
        Return ser.ReadObject(ms)

    End Function

    ''' <summary>
    ''' Equivalent to GetEntityKeys but driven by a Type value, and it returns an empty list instead
    ''' of throwing when no entity type matches.
    ''' </summary>
    Function GetPkList(ParameterType As Type) As List(Of String)

        'It gets the entity type
        Dim oc As ObjectContext = DirectCast(Me, IObjectContextAdapter).ObjectContext

        Dim et As EntityType = (From m In oc.MetadataWorkspace.GetItems(Of EntityType)(DataSpace.CSpace)
                                Where m.Name.ToLower = ParameterType.Name.ToLower
                                Select m).SingleOrDefault

        Dim pkList As New List(Of String)

        If Not et Is Nothing Then

            For Each m As EdmMember In et.KeyMembers

                pkList.Add(m.Name)

            Next

        End If

        Return pkList

    End Function

    ''' <summary>
    ''' Uses the connection string named BayanEntities from the application configuration file.
    ''' </summary>
    Public Sub New()
        MyBase.New("name=BayanEntities")
    End Sub

    ''' <summary>
    ''' Throwing stops DbContext from building a model from the classes by convention, so the model
    ''' must come from the metadata in the connection string; a plain provider connection string
    ''' without it ends in this exception.
    ''' </summary>
    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        Throw New UnintentionalCodeFirstException()
    End Sub

#Region "DbSets"

    ''' <summary>
    ''' DbContext assigns each of these set properties when the context is created, so they are
    ''' usable right after construction.
    ''' </summary>
    Public Property AdminUnits() As DbSet(Of Raldano.Bayan.Entities.AdminUnit)
    Public Property AgeGroups() As DbSet(Of Raldano.Bayan.Entities.AgeGroup)
    Public Property Allowances() As DbSet(Of Raldano.Bayan.Entities.Allowance)
    Public Property AllowanceVacationTypes() As DbSet(Of Raldano.Bayan.Entities.AllowanceVacationType)
    Public Property BOAccounts() As DbSet(Of Raldano.Bayan.Entities.BOAccount)
    Public Property BoardMembers() As DbSet(Of Raldano.Bayan.Entities.BoardMember)
    Public Property BOErrorLogs() As DbSet(Of Raldano.Bayan.Entities.BOErrorLog)
    Public Property BonusSalaryRules() As DbSet(Of Raldano.Bayan.Entities.BonusSalaryRule)
    Public Property CareerTerminations() As DbSet(Of Raldano.Bayan.Entities.CareerTermination)
    Public Property CustodyItems() As DbSet(Of Raldano.Bayan.Entities.CustodyItem)
    Public Property DBSchemas() As DbSet(Of Raldano.Bayan.Entities.DBSchema)
    Public Property Deductions() As DbSet(Of Raldano.Bayan.Entities.Deduction)
    Public Property EmployeeAllowances() As DbSet(Of Raldano.Bayan.Entities.EmployeeAllowance)
    Public Property EmployeeCheckLists() As DbSet(Of Raldano.Bayan.Entities.EmployeeCheckList)
    Public Property EmployeeCustodies() As DbSet(Of Raldano.Bayan.Entities.EmployeeCustody)
    Public Property EmployeeDeductions() As DbSet(Of Raldano.Bayan.Entities.EmployeeDeduction)
    Public Property EmployeeDependantOfficialDocumentAttachments() As DbSet(Of Raldano.Bayan.Entities.EmployeeDependantOfficialDocumentAttachment)
    Public Property EmployeeDependants() As DbSet(Of Raldano.Bayan.Entities.EmployeeDependant)
    Public Property EmployeeLanguages() As DbSet(Of Raldano.Bayan.Entities.EmployeeLanguage)
    Public Property EmployeeOfficialDocumentAttachments() As DbSet(Of Raldano.Bayan.Entities.EmployeeOfficialDocumentAttachment)
    Public Property EmployeePrevJobs() As DbSet(Of Raldano.Bayan.Entities.EmployeePrevJob)
    Public Property Employees() As DbSet(Of Raldano.Bayan.Entities.Employee)
    Public Property EmployeeTickets() As DbSet(Of Raldano.Bayan.Entities.EmployeeTicket)
    Public Property EmployeeTypes() As DbSet(Of Raldano.Bayan.Entities.EmployeeType)
    Public Property EmployeeVacationBalances() As DbSet(Of Raldano.Bayan.Entities.EmployeeVacationBalance)
    Public Property EmployeeVacationEntitlements() As DbSet(Of Raldano.Bayan.Entities.EmployeeVacationEntitlement)
    Public Property EmployeeVacations() As DbSet(Of Raldano.Bayan.Entities.EmployeeVacation)
    Public Property EmploymentCheckLists() As DbSet(Of Raldano.Bayan.Entities.EmploymentCheckList)
    Public Property ExternalInterfaceDetails() As DbSet(Of Raldano.Bayan.Entities.ExternalInterfaceDetail)
    Public Property ExternalInterfaces() As DbSet(Of Raldano.Bayan.Entities.ExternalInterface)
    Public Property FundEmployeeTypes() As DbSet(Of Raldano.Bayan.Entities.FundEmployeeType)
    Public Property FundExclusions() As DbSet(Of Raldano.Bayan.Entities.FundExclusion)
    Public Property Grades() As DbSet(Of Raldano.Bayan.Entities.Grade)
    Public Property HealthStates() As DbSet(Of Raldano.Bayan.Entities.HealthState)
    Public Property HirePoints() As DbSet(Of Raldano.Bayan.Entities.HirePoint)
    Public Property HireSources() As DbSet(Of Raldano.Bayan.Entities.HireSource)
    Public Property MessagesLogs() As DbSet(Of Raldano.Bayan.Entities.MessagesLog)
    Public Property MonthlyExchangeRates() As DbSet(Of Raldano.Bayan.Entities.MonthlyExchangeRate)
    ''' <summary>
    ''' The set is named MonthlyLeaves but its entity type is MonthlyLeaf, and the metadata helpers
    ''' match on the type name MonthlyLeaf.
    ''' </summary>
    Public Property MonthlyLeaves() As DbSet(Of Raldano.Bayan.Entities.MonthlyLeaf)
    Public Property MonthlyPayrolls() As DbSet(Of Raldano.Bayan.Entities.MonthlyPayroll)
    Public Property MonthlyPayrollAccrualPayments() As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollAccrualPayment)
    Public Property MonthlyPayrollAdvances() As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollAdvance)
    Public Property MonthlyPayrollAllowances() As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollAllowance)
    Public Property MonthlyPayrollCasualSheets() As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollCasualSheet)
    Public Property MonthlyPayrollCityLedgers() As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollCityLedger)
    Public Property MonthlyPayrollDeductions() As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollDeduction)
    Public Property MonthlyPayrollLaborSheets() As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollLaborSheet)
    Public Property MonthlyPayrollTaxCalculations() As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollTaxCalculation)
    Public Property MonthlyPayrollVacations() As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollVacation)
    Public Property Occupations() As DbSet(Of Raldano.Bayan.Entities.Occupation)
    Public Property OfficialDocumentTypes() As DbSet(Of Raldano.Bayan.Entities.OfficialDocumentType)
    Public Property OvertimeTypes() As DbSet(Of Raldano.Bayan.Entities.OvertimeType)
    Public Property PropertyAllowanceExclusions() As DbSet(Of Raldano.Bayan.Entities.PropertyAllowanceExclusion)
    Public Property PropertyAllowances() As DbSet(Of Raldano.Bayan.Entities.PropertyAllowance)
    Public Property PropertyDeductions() As DbSet(Of Raldano.Bayan.Entities.PropertyDeduction)
    Public Property RecognitionReasons() As DbSet(Of Raldano.Bayan.Entities.RecognitionReason)
    Public Property Salutations() As DbSet(Of Raldano.Bayan.Entities.Salutation)
    Public Property SchoolTypes() As DbSet(Of Raldano.Bayan.Entities.SchoolType)
    Public Property Sponsers() As DbSet(Of Raldano.Bayan.Entities.Sponser)
    Public Property TerminationReasons() As DbSet(Of Raldano.Bayan.Entities.TerminationReason)
    Public Property TicketClasses() As DbSet(Of Raldano.Bayan.Entities.TicketClass)
    Public Property TicketCosts() As DbSet(Of Raldano.Bayan.Entities.TicketCost)
    Public Property TicketSectors() As DbSet(Of Raldano.Bayan.Entities.TicketSector)
    Public Property TKEmployeeMeals() As DbSet(Of Raldano.Bayan.Entities.TKEmployeeMeal)
    Public Property TKShiftBreaks() As DbSet(Of Raldano.Bayan.Entities.TKShiftBreak)

#End Region

End Class
