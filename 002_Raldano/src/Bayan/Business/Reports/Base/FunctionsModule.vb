' Bayan copy of the Daltedex report file Daltedex/Business/Reports/FunctionsModule.vb (the sibling line's report base), in the Bayan types.
Imports System.Data.Entity
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports System.Linq.Expressions
Imports System.Reflection
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn
Imports Raldano.Bayan.Business.Reports.Views

Namespace Bayan.Business.Reports
''' <summary>
''' Query helpers for the built-in reports. A function that returns IQueryable only builds a query
''' over the given DbContext. Nothing is read until the result is enumerated, so the context must
''' stay open until then, and every enumeration runs the query again. No DbContext or ST passed
''' ByRef is reassigned here.
''' </summary>
Partial Module FunctionsModule

#Region "Setup Module Related"

    ''' <summary>
    ''' Apply property various levels to parent and child relation
    ''' </summary>
    ''' <typeparam name="T">Type of the employee objects to fill</typeparam>
    ''' <param name="ST">Setup business layer for getting the leveles</param>
    ''' <param name="Employees">List of employees to apply leveles to</param>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub ApplyThreeLevelAdminUnitView(Of T)(ByRef ST As ST.ST, ByVal ClusterCode As String, ByVal PropertyCode As String, ByRef Employees As List(Of T))
        ' Getting default setup related binding data
        Dim AdminUnits As Dictionary(Of Integer, Views.BuiltIn.Setup.AdminUnit) = GetThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode)
        ' Define the Model property bounded to the View
        Dim pColumnName As String = "EmployeeNumber"
        ' Every property named below is read or written by reflection on T, so T must have a
        ' writable property with each name and a compatible type. GetProperty returns Nothing for
        ' a missing name, which fails on the first employee with a NullReferenceException. The
        ' unit dictionary is loaded once before the loop, so each employee is resolved in memory
        ' without a query of its own.
        Dim pColumnName1 As String = "EmployeeName"
        Dim pEmployeeUnitISColumnName As String = "EmployeeUnitID"
        Dim pEmployeeUnitISColumnNameCode As String = "EmployeeUnitCode"
        Dim pEmployeeUnitISColumnNameName As String = "EmployeeUnitName"
        Dim pEmployeeUnitISColumnNameNameAlt As String = "EmployeeUnitNameAlternate"
        Dim pEmployeeUnitISColumnNameOrder As String = "EmployeeUnitRecordOrder"
        Dim pLevel1ColumnNameCode As String = "Level1UnitCode"
        Dim pLevel1ColumnNameName As String = "Level1UnitName"
        Dim pLevel1ColumnNameNameAlt As String = "Level1UnitNameAlternate"
        Dim pLevel1ColumnNameOrder As String = "Level1UnitRecordOrder"

        Dim pLevel2ColumnNameCode As String = "Level2UnitCode"
        Dim pLevel2ColumnNameName As String = "Level2UnitName"
        Dim pLevel2ColumnNameNameAlt As String = "Level2UnitNameAlternate"
        Dim pLevel2ColumnNameOrder As String = "Level2UnitRecordOrder"


        Dim pLevel3ColumnNameCode As String = "Level3UnitCode"
        Dim pLevel3ColumnNameName As String = "Level3UnitName"
        Dim pLevel3ColumnNameNameAlt As String = "Level3UnitNameAlternate"
        Dim pLevel3ColumnNameOrder As String = "Level3UnitRecordOrder"

        ' Loop on all employees and set the relevent leveles properties
        For Each pEmployee As T In Employees
            ' Get the employee linked unit
            Dim pCurrentEmployeeAdminUnit As Views.BuiltIn.Setup.AdminUnit = AdminUnits(pEmployee.GetType.GetProperty(pEmployeeUnitISColumnName).GetValue(pEmployee))
            ' The lookup above uses the employee's EmployeeUnitID as the dictionary key. The
            ' dictionary holds only units of this cluster and property, so a unit ID outside it
            ' throws KeyNotFoundException and stops the whole loop.
            pEmployee.GetType.GetProperty(pEmployeeUnitISColumnNameCode).SetValue(pEmployee, pCurrentEmployeeAdminUnit.UnitCode)
            pEmployee.GetType.GetProperty(pEmployeeUnitISColumnNameName).SetValue(pEmployee, pCurrentEmployeeAdminUnit.UnitName)
            pEmployee.GetType.GetProperty(pEmployeeUnitISColumnNameNameAlt).SetValue(pEmployee, pCurrentEmployeeAdminUnit.UnitNameAlternate)
            pEmployee.GetType.GetProperty(pEmployeeUnitISColumnNameOrder).SetValue(pEmployee, pCurrentEmployeeAdminUnit.RecordOrder)
            ' Each branch fills only the level columns the unit can reach. A level 1 employee gets
            ' no Level2 or Level3 values, and a level 2 employee gets no Level3 values. Those
            ' columns keep whatever the object already held.
            If pCurrentEmployeeAdminUnit.UnitLevel = 1 Then
                pEmployee.GetType.GetProperty(pLevel1ColumnNameCode).SetValue(pEmployee, pCurrentEmployeeAdminUnit.UnitCode)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameName).SetValue(pEmployee, pCurrentEmployeeAdminUnit.UnitName)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameNameAlt).SetValue(pEmployee, pCurrentEmployeeAdminUnit.UnitNameAlternate)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameOrder).SetValue(pEmployee, pCurrentEmployeeAdminUnit.RecordOrder)
            ElseIf pCurrentEmployeeAdminUnit.UnitLevel = 2 Then
                ' A level 2 unit got its level as parent level plus one, so its parent is always a
                ' level 1 unit in the same dictionary.
                Dim pLevel1Unit As Views.BuiltIn.Setup.AdminUnit = AdminUnits(pCurrentEmployeeAdminUnit.ParentUnitID)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameCode).SetValue(pEmployee, pLevel1Unit.UnitCode)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameName).SetValue(pEmployee, pLevel1Unit.UnitName)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameNameAlt).SetValue(pEmployee, pLevel1Unit.UnitNameAlternate)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameOrder).SetValue(pEmployee, pLevel1Unit.RecordOrder)

                pEmployee.GetType.GetProperty(pLevel2ColumnNameCode).SetValue(pEmployee, pCurrentEmployeeAdminUnit.UnitCode)
                pEmployee.GetType.GetProperty(pLevel2ColumnNameName).SetValue(pEmployee, pCurrentEmployeeAdminUnit.UnitName)
                pEmployee.GetType.GetProperty(pLevel2ColumnNameNameAlt).SetValue(pEmployee, pCurrentEmployeeAdminUnit.UnitNameAlternate)
                pEmployee.GetType.GetProperty(pLevel2ColumnNameOrder).SetValue(pEmployee, pCurrentEmployeeAdminUnit.RecordOrder)
            ElseIf pCurrentEmployeeAdminUnit.UnitLevel = 3 Then
                ' Walks up twice. Parent is level 2, grandparent is level 1.
                Dim pLevel2Unit As Views.BuiltIn.Setup.AdminUnit = AdminUnits(pCurrentEmployeeAdminUnit.ParentUnitID)
                Dim pLevel1Unit As Views.BuiltIn.Setup.AdminUnit = AdminUnits(pLevel2Unit.ParentUnitID)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameCode).SetValue(pEmployee, pLevel1Unit.UnitCode)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameName).SetValue(pEmployee, pLevel1Unit.UnitName)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameNameAlt).SetValue(pEmployee, pLevel1Unit.UnitNameAlternate)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameOrder).SetValue(pEmployee, pLevel1Unit.RecordOrder)

                pEmployee.GetType.GetProperty(pLevel2ColumnNameCode).SetValue(pEmployee, pLevel2Unit.UnitCode)
                pEmployee.GetType.GetProperty(pLevel2ColumnNameName).SetValue(pEmployee, pLevel2Unit.UnitName)
                pEmployee.GetType.GetProperty(pLevel2ColumnNameNameAlt).SetValue(pEmployee, pLevel2Unit.UnitNameAlternate)
                pEmployee.GetType.GetProperty(pLevel2ColumnNameOrder).SetValue(pEmployee, pLevel2Unit.RecordOrder)

                pEmployee.GetType.GetProperty(pLevel3ColumnNameCode).SetValue(pEmployee, pCurrentEmployeeAdminUnit.UnitCode)
                pEmployee.GetType.GetProperty(pLevel3ColumnNameName).SetValue(pEmployee, pCurrentEmployeeAdminUnit.UnitName)
                pEmployee.GetType.GetProperty(pLevel3ColumnNameNameAlt).SetValue(pEmployee, pCurrentEmployeeAdminUnit.UnitNameAlternate)
                pEmployee.GetType.GetProperty(pLevel3ColumnNameOrder).SetValue(pEmployee, pCurrentEmployeeAdminUnit.RecordOrder)
            ElseIf pCurrentEmployeeAdminUnit.UnitLevel > 3 Then
                ' Units deeper than level 3 are grouped under their level 3 ancestor, which
                ' AddAdminUnitLevel stored in ParentLevelUnit. For a chain A(1) > B(2) > C(3) >
                ' D(4) > E(5), an employee in E is reported under A, B and C. The employee's own
                ' unit still goes to the EmployeeUnit columns.
                Dim pLevel3Unit As Views.BuiltIn.Setup.AdminUnit = pCurrentEmployeeAdminUnit.ParentLevelUnit
                Dim pLevel2Unit As Views.BuiltIn.Setup.AdminUnit = AdminUnits(pLevel3Unit.ParentUnitID)
                Dim pLevel1Unit As Views.BuiltIn.Setup.AdminUnit = AdminUnits(pLevel2Unit.ParentUnitID)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameCode).SetValue(pEmployee, pLevel1Unit.UnitCode)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameName).SetValue(pEmployee, pLevel1Unit.UnitName)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameNameAlt).SetValue(pEmployee, pLevel1Unit.UnitNameAlternate)
                pEmployee.GetType.GetProperty(pLevel1ColumnNameOrder).SetValue(pEmployee, pLevel1Unit.RecordOrder)

                pEmployee.GetType.GetProperty(pLevel2ColumnNameCode).SetValue(pEmployee, pLevel2Unit.UnitCode)
                pEmployee.GetType.GetProperty(pLevel2ColumnNameName).SetValue(pEmployee, pLevel2Unit.UnitName)
                pEmployee.GetType.GetProperty(pLevel2ColumnNameNameAlt).SetValue(pEmployee, pLevel2Unit.UnitNameAlternate)
                pEmployee.GetType.GetProperty(pLevel2ColumnNameOrder).SetValue(pEmployee, pLevel2Unit.RecordOrder)

                pEmployee.GetType.GetProperty(pLevel3ColumnNameCode).SetValue(pEmployee, pLevel3Unit.UnitCode)
                pEmployee.GetType.GetProperty(pLevel3ColumnNameName).SetValue(pEmployee, pLevel3Unit.UnitName)
                pEmployee.GetType.GetProperty(pLevel3ColumnNameNameAlt).SetValue(pEmployee, pLevel3Unit.UnitNameAlternate)
                pEmployee.GetType.GetProperty(pLevel3ColumnNameOrder).SetValue(pEmployee, pLevel3Unit.RecordOrder)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Get units list that contains the property data, and all their levels separated 
    ''' by braching columns
    ''' </summary>
    ''' <param name="ST">Setup business layer for getting the leveles</param>
    ''' <returns>List of all basic units that belongs to a property in the selected cluster, 
    ''' and each unit branches in a columns of it's levels units</returns>
    Private Function GetThreeLevelAdminUnitView(ByRef ST As ST.ST, ByVal ClusterCode As String, ByVal PropertyCode As String) As Dictionary(Of Integer, Views.BuiltIn.Setup.AdminUnit)
        ' Query parents from the property and link the main units with them, then organise the parent as level 1
        ' then organise the main unit as level 2

        ' First get all the property parents units
        Dim PropertyAdminUnits As IQueryable(Of Views.BuiltIn.Setup.AdminUnit) = ST.GetAdminUnits(ClusterCode, PropertyCode).Select(Function(U) New Views.BuiltIn.Setup.AdminUnit With {.UnitID = U.UnitID, .ParentUnitID = U.ParentUnitID, .UnitCode = U.UnitCode, .UnitLevel = If(U.ParentUnitID.HasValue, 0, 1), _
                                                                                                                                                                                       .UnitName = U.UnitName, .UnitNameAlternate = U.UnitNameAlternate, .RecordOrder = U.RecordOrder})
        ' Add the unit levels
        Dim AdminUnits As Dictionary(Of Integer, Views.BuiltIn.Setup.AdminUnit) = PropertyAdminUnits.ToDictionary(Function(x) x.UnitID)
        ' The projection above gives level 1 to root units, those without ParentUnitID, and level
        ' 0 to all others, meaning not yet resolved. This pass turns every 0 into a real level.
        ' Only the unit objects are changed, not the dictionary itself, so iterating Values while
        ' doing it is allowed. ToDictionary throws on a duplicate UnitID.
        For Each pAdminUnit As Views.BuiltIn.Setup.AdminUnit In AdminUnits.Values
            AddAdminUnitLevel(pAdminUnit, AdminUnits)
        Next
        ' Each returned unit now has UnitLevel of 1 or more. Units deeper than 3 also carry their
        ' level 3 ancestor in ParentLevelUnit.
        Return AdminUnits
    End Function

    ''' <summary>
    ''' Add the branching level of each unit until reaching level 3
    ''' </summary>
    ''' <param name="Unit">Unit to add level in</param>
    ''' <param name="AdminUnits">Level units in order to use for linking between the differnet 
    ''' levels of units</param>
    Private Sub AddAdminUnitLevel(ByRef Unit As Views.BuiltIn.Setup.AdminUnit, ByRef AdminUnits As Dictionary(Of Integer, Views.BuiltIn.Setup.AdminUnit))
        ' Only unresolved units are processed. Once a unit has a level it is skipped, so a unit
        ' reached both directly and through a child is resolved only once.
        If Unit.UnitLevel = 0 Then
            ' The parent must belong to the same cluster and property, or the lookup throws
            ' KeyNotFoundException. A cycle in the parent chain never reaches a root and recurses
            ' until the stack overflows.
            Dim pParentUnit As Views.BuiltIn.Setup.AdminUnit = AdminUnits(Unit.ParentUnitID)
            If pParentUnit.UnitLevel = 0 Then
                ' The parent has to be resolved first, because the checks below and the level
                ' assignment all read its final UnitLevel and ParentLevelUnit.
                AddAdminUnitLevel(pParentUnit, AdminUnits)
            Else

            End If
            ' A level 4 unit points directly at its level 3 parent. Deeper units copy the pointer
            ' their parent already holds, so every unit below level 3 ends up pointing at the same
            ' level 3 ancestor. For D(4) under C(3) and E(5) under D, both point to C. Units at
            ' levels 1 to 3 leave ParentLevelUnit unset.
            If pParentUnit.UnitLevel = 3 Then
                Unit.ParentLevelUnit = pParentUnit
            ElseIf pParentUnit.UnitLevel > 3 Then
                Unit.ParentLevelUnit = pParentUnit.ParentLevelUnit
            End If
            ' This is set after ParentLevelUnit, though neither step reads the other. Example: a
            ' parent at level 3 gives level 4.
            Unit.UnitLevel = pParentUnit.UnitLevel + 1
        End If
    End Sub

    ''' <summary>
    ''' Get property data source for property based reports
    ''' </summary>
    ''' <param name="ST">Setup Business layer for getting the property</param>
    ''' <returns>List of one property containing wanted report based property data</returns>
    Public Function GetPropertyDataSource(ByRef ST As ST.ST, ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.BuiltIn.General.Property)
        ' Reads one property by cluster and property code.
        Dim pProperty As Entities.Property = ST.GetProperty(ClusterCode, PropertyCode)
        Dim pResult As New Views.BuiltIn.General.Property
        ' When no property is found, the fields stay at their defaults and the report still gets a
        ' row.
        If pProperty IsNot Nothing Then
            pResult.ClusterCode = pProperty.ClusterCode
            pResult.PropertyCode = pProperty.PropertyCode
            pResult.PropertyName = pProperty.PropertyName
            pResult.PropertyNameAlternate = pProperty.PropertyNameAlternate
            pResult.PropertyPOBox = pProperty.PropertyPOBox
            pResult.PropertyPhone = pProperty.PropertyPhone
            pResult.PropertyMobile = pProperty.PropertyMobile
            pResult.PropertyAddress = pProperty.PropertyAddress
            pResult.PropertyAddressAlternate = pProperty.PropertyAddressAlternate
            pResult.SocialSecurityPropertyNumber = pProperty.SocialSecurityPropertyNumber
            pResult.SocialSecurityPropertyName = pProperty.SocialSecurityPropertyName
            pResult.PropertyIncomeTaxNumber = pProperty.PropertyIncomeTaxNumber
        End If
        ' Always returns exactly one element, found or not.
        Dim pDataSource As New List(Of Views.BuiltIn.General.Property)
        pDataSource.Add(pResult)
        Return pDataSource
    End Function

#End Region

#Region "Training Module Related"

    ''' <summary>
    ''' Get employee courses data based on cluster and property code
    ''' </summary>
    ''' <param name="DataContext">The datacontext to get the employee courses within</param>
    ''' <param name="ClusterCode">Cluster code to filter the courses retrieved</param>
    ''' <param name="PropertyCode">Property code to filter the courses retrieved</param>
    Public Function GetTrainingEmployeeCourses(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.TREmployeeCours)
        ' Returns all course rows of the cluster and property, with no further filtering.
        Dim TREmployeeCoursePrst As New Persistence.DBContext.TREmployeeCoursePrst(DataContext)
        Return TREmployeeCoursePrst.GetAll().Where(Function(TrainingEmployeeCourse) TrainingEmployeeCourse.ClusterCode = ClusterCode And
                                                     TrainingEmployeeCourse.PropertyCode = PropertyCode).Select(Function(TrainingEmployeeCourse) TrainingEmployeeCourse)
    End Function

#End Region

#Region "HR Module Related"
    ''' <summary>
    ''' Get dependant data based on cluster and property code
    ''' </summary>
    ''' <param name="DataContext">The datacontext to get the employee data within</param>
    ''' <param name="ClusterCode">Cluster code to filter the dependants retrieved</param>
    ''' <param name="PropertyCode">Property code to filter the dependants retrieved</param>
    Public Function GetEmployeeDependant(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.EmployeeDependant)
        ' Rows of other clusters or properties are excluded. Both codes must match.
        Dim EmployeeDependantPrst As New Persistence.DBContext.EmployeeDependantPrst(DataContext)
        Return EmployeeDependantPrst.GetAll().Where(Function(Dependant) Dependant.ClusterCode = ClusterCode And
                                                        Dependant.PropertyCode = PropertyCode)
    End Function

#End Region

#Region "Payroll Module Related"

    ''' <summary>
    ''' Get property significant allowances
    ''' </summary>
    ''' <param name="DataContext">The datacontext to get the property significant allowance from</param>
    ''' <param name="ClusterCode">Cluster code to filter the property significant allowance</param>
    ''' <param name="PropertyCode">Property code to filter the property significant allowance</param>
    Public Function GetPropertySignificantAllowance(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.PropertySignificantAllowance)
        ' Scoped by both cluster and property code.
        Dim PropertySignificantAllowancePrst As New Persistence.DBContext.PropertySignificantAllowancePrst(DataContext)
        Return PropertySignificantAllowancePrst.GetAll().Where(Function(Allowance) Allowance.ClusterCode = ClusterCode And
                                                                                     Allowance.PropertyCode = PropertyCode)
    End Function

    ''' <summary>
    ''' Get property significant deductions
    ''' </summary>
    ''' <param name="DataContext">The datacontext to get the property significant deduction from</param>
    ''' <param name="ClusterCode">Cluster code to filter the property significant deduction</param>
    ''' <param name="PropertyCode">Property code to filter the property significant deduction</param>
    Public Function GetPropertySignificantDeduction(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.PropertySignificantDeduction)
        ' Scoped by both cluster and property code.
        Dim PropertySignificantDeductionPrst As New Persistence.DBContext.PropertySignificantDeductionPrst(DataContext)
        Return PropertySignificantDeductionPrst.GetAll().Where(Function(Deduction) Deduction.ClusterCode = ClusterCode And
                                                                                   Deduction.PropertyCode = PropertyCode)
    End Function

#End Region

#Region "Workflow Module Related"

    ''' <summary>
    ''' Get Request data based on cluster and property code
    ''' </summary>
    ''' <param name="DataContext">The datacontext to get the Request data within</param>
    ''' <param name="ClusterCode">Cluster code to filter the requests retrieved</param>
    ''' <param name="PropertyCode">Property code to filter the requests retrieved</param>
    Public Function GetRequestsByPropertyCode(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.WFRequest)
        ' Covers every request type. GetRequestsByType narrows this further.
        Dim WFRequestPrst As New Persistence.DBContext.WFRequestPrst(DataContext)
        Return WFRequestPrst.GetAll().Where(Function(Request) Request.ClusterCode = ClusterCode And
                                                                                Request.PropertyCode = PropertyCode)
    End Function

    ''' <summary>
    ''' Get Signature data based on cluster and property code
    ''' </summary>
    ''' <param name="DataContext">The datacontext to get the Signature data within</param>
    ''' <param name="ClusterCode">Cluster code to filter the signatures retrieved</param>
    ''' <param name="PropertyCode">Property code to filter the signatures retrieved</param>
    Public Function GetSignaturesByPropertyCode(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.WFRequestSignature)
        ' Scoped by both cluster and property code.
        Dim WFRequestSignaturePrst As New Persistence.DBContext.WFRequestSignaturePrst(DataContext)
        Return WFRequestSignaturePrst.GetAll().Where(Function(Signature) Signature.ClusterCode = ClusterCode And
                                                                                Signature.PropertyCode = PropertyCode)
    End Function

    ''' <summary>
    ''' Get Request data based on cluster, property code and request type
    ''' </summary>
    ''' <param name="DataContext">The datacontext to get the Request data within</param>
    ''' <param name="ClusterCode">Cluster code to filter the requests retrieved</param>
    ''' <param name="PropertyCode">Property code to filter the requests retrieved</param>
    Public Function GetRequestsByType(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RequestType As Constants.RequestTypesEnum) As IQueryable(Of Entities.WFRequest)
        ' The enum is converted to its integer value to match the integer RequestTypeID column.
        Return GetRequestsByPropertyCode(DataContext, ClusterCode, PropertyCode).Where(Function(Request) Request.RequestTypeID = CInt(RequestType))
    End Function

#End Region

#Region "ESS Included Reports"

    ''' <summary>
    ''' Get employees signatures data
    ''' </summary>
    ''' <param name="Employees">Employees list</param>
    ''' <param name="Occupations">Occupations list</param>
    ''' <param name="Filter">Filter values to apply</param>
    ''' <returns>IQueryable of the employees signatures data</returns>
    Public Function GetEmployeeSignature(ByVal Employees As IQueryable(Of Entities.Employee), ByVal Occupations As IQueryable(Of Entities.Occupation), ByVal Filter As IQueryable(Of FilterView)) As IQueryable(Of Views.BuiltIn.HR.EmployeeSignature)
        ' Both joins are inner joins. An employee is dropped when no Filter row has the same
        ' cluster, property and employee number, or when no Occupations row has its
        ' OccupationCode. Duplicate matching rows repeat the employee once per match. Occupations
        ' is matched on OccupationCode alone, so its scope is whatever the caller passes in.
        ' Filter is composed into the same query, so it has to be translatable by the same query
        ' provider as Employees.
        Return Employees.Join(Filter, Function(E As Entities.Employee) New With {Key E.ClusterCode, Key E.PropertyCode, Key E.EmployeeNumber}, _
                                          Function(F As FilterView) New With {Key F.ClusterCode, Key F.PropertyCode, Key F.EmployeeNumber}, _
                                          Function(E, F) New With {Key .E = E, Key .F = F}) _
                                    .Join(Occupations, Function(x) x.E.OccupationCode, Function(O As Entities.Occupation) O.OccupationCode, _
                                                Function(A, B) New Views.BuiltIn.HR.EmployeeSignature With {.ClusterCode = A.E.ClusterCode, .PropertyCode = A.E.PropertyCode, .EmployeeNumber = A.E.EmployeeNumber, .EmployeeUnitID = A.E.UnitID, .EmployeeShortName = A.E.EmployeeShortName, _
                    .EmployeeShortNameAlternate = A.E.EmployeeShortNameAlternate, .EmployeeStandardName = A.E.EmployeeStandardName, _
                    .EmployeeStandardNameAlternate = A.E.EmployeeStandardNameAlternate, .EmployeeFullName = A.E.EmployeeFullName, _
                    .EmployeeFullNameAlternate = A.E.EmployeeFullNameAlternate, .OccupationCode = A.E.OccupationCode, .OccupationName = B.OccupationName, .OccupationNameAlternate = B.OccupationNameAlternate, _
                    .Signature = A.E.Signature})

    End Function
#End Region

#Region "Payroll Module Related"
    ''' <summary>
    ''' Get monthly payrolls employees array
    ''' </summary>
    ''' <param name="DataContext">A datacontext to fetch monthly payrolls within</param>
    ''' <param name="PropertyCode">The property code to filter the employees array in</param>
    ''' <param name="ConsideredPayrollMonths">Considered payroll months</param>
    ''' <param name="Filter">Filter data</param>
    ''' <returns>IQueryable of monthly payrolls array objects</returns>
    Public Function GetMonthlyPayrolls(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ConsideredPayrollMonths As List(Of String), ByVal Filter As IQueryable(Of FilterView)) As IQueryable(Of Entities.MonthlyPayroll)
        ' The key names are given explicitly because a join on anonymous types needs the same
        ' names and types on both sides. PayMonth is part of the key, so a filter row selects one
        ' employee for one pay month only. The join is inner, so payroll rows with no matching
        ' filter row are dropped, and duplicate filter rows duplicate the payroll row.
        Return GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths).Join(Filter, _
                                  Function(MP As Entities.MonthlyPayroll) New With {Key .ClusterCode = MP.ClusterCode, Key .PropertyCode = MP.PropertyCode, Key .EmployeeNumber = MP.EmployeeNumber, Key .PayMonth = MP.PayMonth}, _
                                  Function(F As FilterView) New With {Key .ClusterCode = F.ClusterCode, Key .PropertyCode = F.PropertyCode, Key .EmployeeNumber = F.EmployeeNumber, Key .PayMonth = F.PayMonth}, _
                                  Function(MonthlyPayroll As Entities.MonthlyPayroll, F As FilterView) MonthlyPayroll)
    End Function
    ''' <summary>
    ''' Get monthly payrolls employees array
    ''' </summary>
    ''' <param name="DataContext">A datacontext to fetch monthly payrolls within</param>
    ''' <param name="PropertyCode">The property code to filter the employees array in</param>
    ''' <param name="ConsideredPayrollMonths">Considered payroll months</param>
    ''' <returns>IQueryable of monthly payrolls array objects</returns>
    Public Function GetMonthlyPayrolls(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ConsideredPayrollMonths As List(Of String)) As IQueryable(Of Entities.MonthlyPayroll)
        ' Returns the payroll rows of the cluster and property whose PayMonth is in
        ' ConsideredPayrollMonths.
        Dim MonthlyPayrollPrst As New Persistence.DBContext.MonthlyPayrollPrst(DataContext)
        ' Contains on the list becomes an IN condition over PayMonth. An empty list returns no
        ' rows.
        Return MonthlyPayrollPrst.GetAll().Where(Function(MonthlyPayroll) MonthlyPayroll.ClusterCode = ClusterCode And
                                                     MonthlyPayroll.PropertyCode = PropertyCode And
                                                     ConsideredPayrollMonths.Contains(MonthlyPayroll.PayMonth)).Select(Function(MonthlyPayroll) MonthlyPayroll)
    End Function

    ''' <summary>
    ''' Get the career terminations that were not reverted
    ''' </summary>
    ''' <param name="DataContext">A datacontext to fetch career terminations within</param>
    ''' <param name="pmClusterCode">The cluster code to filter career terminations by</param>
    ''' <param name="pmPropertyCode">The property code to filter career terminations by</param>
    ''' <returns>IQueryable of career terminations</returns>
    Public Function GetCareerTermination(ByRef DataContext As DbContext, ByVal pmClusterCode As String, ByVal pmPropertyCode As String) As IQueryable(Of Entities.CareerTermination)
        ' Returns the career terminations of the cluster and property.
        Dim CareerTerminationPrst As New Persistence.DBContext.CareerTerminationPrst(DataContext)
        ' Only terminations still in force are returned. Rows with Reverted set are left out.
        Return CareerTerminationPrst.GetAll().Where(Function(CareerTermination) CareerTermination.ClusterCode = pmClusterCode And
                                                     CareerTermination.PropertyCode = pmPropertyCode And
                                                     CareerTermination.Reverted = False).Select(Function(CareerTermination) CareerTermination)
    End Function

    ''' <summary>
    ''' Get monthly payroll deductions of the filtered employees
    ''' </summary>
    ''' <param name="DataContext">A datacontext to fetch monthly payroll deductions within</param>
    ''' <param name="ClusterCode">The cluster code to filter deductions by</param>
    ''' <param name="PropertyCode">The property code to filter deductions by</param>
    ''' <param name="ConsideredPayrollMonths">Considered payroll months</param>
    ''' <param name="Filter">Filter data</param>
    ''' <returns>IQueryable of monthly payroll deductions</returns>
    Public Function GetMonthlyPayrollDeductions(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ConsideredPayrollMonths As List(Of String), ByVal Filter As IQueryable(Of FilterView)) As IQueryable(Of Entities.MonthlyPayrollDeduction)
        ' Returns the deductions of the filtered employees for the considered months.
        Dim MonthlyPayrollDeductionPrst As New Persistence.DBContext.MonthlyPayrollDeductionPrst(DataContext)
        ' The join matches filter rows per employee and pay month. The Where clause then limits
        ' the result to this cluster and property and to the considered months, even when Filter
        ' holds rows for others. An empty month list returns nothing.
        Return From Deduction In MonthlyPayrollDeductionPrst.GetAll()
               Join F In Filter On Deduction.ClusterCode Equals F.ClusterCode And Deduction.PropertyCode Equals F.PropertyCode And _
                                   Deduction.PayMonth Equals F.PayMonth And Deduction.EmployeeNumber Equals F.EmployeeNumber
               Where Deduction.ClusterCode = ClusterCode And Deduction.PropertyCode = PropertyCode And _
                     ConsideredPayrollMonths.Contains(Deduction.PayMonth)
               Select Deduction
    End Function

    ''' <summary>
    ''' Get monthly payroll allowances of the filtered employees
    ''' </summary>
    ''' <param name="DataContext">A datacontext to fetch monthly payroll allowances within</param>
    ''' <param name="ClusterCode">The cluster code to filter allowances by</param>
    ''' <param name="PropertyCode">The property code to filter allowances by</param>
    ''' <param name="ConsideredPayrollMonths">Considered payroll months</param>
    ''' <param name="Filter">Filter data</param>
    ''' <returns>IQueryable of monthly payroll allowances</returns>
    Public Function GetMonthlyPayrollAllowances(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ConsideredPayrollMonths As List(Of String), ByVal Filter As IQueryable(Of FilterView)) As IQueryable(Of Entities.MonthlyPayrollAllowance)
        ' Returns the allowances of the filtered employees for the considered months.
        Dim MonthlyPayrollAllowancePrst As New Persistence.DBContext.MonthlyPayrollAllowancePrst(DataContext)
        ' Same rules as the deductions query. The filter is joined on employee and pay month, then
        ' limited to this cluster, property and the considered months.
        Return From Allowance In MonthlyPayrollAllowancePrst.GetAll()
               Join F In Filter On Allowance.ClusterCode Equals F.ClusterCode And Allowance.PropertyCode Equals F.PropertyCode And _
                                   Allowance.PayMonth Equals F.PayMonth And Allowance.EmployeeNumber Equals F.EmployeeNumber
               Where Allowance.ClusterCode = ClusterCode And Allowance.PropertyCode = PropertyCode And _
                     ConsideredPayrollMonths.Contains(Allowance.PayMonth)
               Select Allowance
    End Function

    ''' <summary>
    ''' Get monthly payroll vacations based on cluster and property code
    ''' </summary>
    ''' <param name="DataContext">A datacontext to fetch monthly payroll vacations within</param>
    ''' <param name="ClusterCode">The cluster code to filter vacations by</param>
    ''' <param name="PropertyCode">The property code to filter vacations by</param>
    Public Function GetMonthlyPayrollVacations(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.MonthlyPayrollVacation)
        ' Not limited to any pay month. Every vacation row of the cluster and property is
        ' returned.
        Dim MonthlyPayrollVacationPrst As New Persistence.DBContext.MonthlyPayrollVacationPrst(DataContext)
        Return MonthlyPayrollVacationPrst.GetAll().Where(Function(Vacation) Vacation.ClusterCode = ClusterCode And
                                                     Vacation.PropertyCode = PropertyCode).Select(Function(Vacation) Vacation)
    End Function

    ''' <summary>
    ''' Get overtimes based on cluster and property code
    ''' </summary>
    ''' <param name="DataContext">A datacontext to fetch overtimes within</param>
    ''' <param name="ClusterCode">The cluster code to filter overtimes by</param>
    ''' <param name="PropertyCode">The property code to filter overtimes by</param>
    Public Function GetOvertimes(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.Overtime)
        ' Not limited by date or pay month.
        Dim OvertimePrst As New Persistence.DBContext.OvertimePrst(DataContext)
        Return OvertimePrst.GetAll().Where(Function(Overtime) Overtime.ClusterCode = ClusterCode And
                                                     Overtime.PropertyCode = PropertyCode).Select(Function(Overtime) Overtime)
    End Function

    ''' <summary>
    ''' Get employee banks based on cluster and property code
    ''' </summary>
    ''' <param name="DataContext">A datacontext to fetch employee banks within</param>
    ''' <param name="ClusterCode">The cluster code to filter employee banks by</param>
    ''' <param name="PropertyCode">The property code to filter employee banks by</param>
    Public Function GetEmployeeBanks(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.EmployeeBank)
        ' Every bank row of the cluster and property is returned.
        Dim EmployeeBankPrst As New Persistence.DBContext.EmployeeBankPrst(DataContext)
        Return EmployeeBankPrst.GetAll().Where(Function(EmployeeBank) EmployeeBank.ClusterCode = ClusterCode And
                                                     EmployeeBank.PropertyCode = PropertyCode).Select(Function(EmployeeBank) EmployeeBank)
    End Function

    ''' <summary>
    ''' Get employee allowances based on cluster and property code
    ''' </summary>
    ''' <param name="DataContext">A datacontext to fetch employee allowances within</param>
    ''' <param name="ClusterCode">The cluster code to filter employee allowances by</param>
    ''' <param name="PropertyCode">The property code to filter employee allowances by</param>
    Public Function GetEmployeeAllowances(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.EmployeeAllowance)
        ' Every allowance row of the cluster and property is returned, with no month filter.
        Dim EmployeeAllowancePrst As New Persistence.DBContext.EmployeeAllowancePrst(DataContext)
        Return EmployeeAllowancePrst.GetAll().Where(Function(EmployeeAllowance) EmployeeAllowance.ClusterCode = ClusterCode And
                                                     EmployeeAllowance.PropertyCode = PropertyCode).Select(Function(EmployeeAllowance) EmployeeAllowance)
    End Function

    ''' <summary>
    ''' Get employee dependants based on cluster and property code
    ''' </summary>
    ''' <param name="DataContext">A datacontext to fetch employee dependants within</param>
    ''' <param name="ClusterCode">The cluster code to filter employee dependants by</param>
    ''' <param name="PropertyCode">The property code to filter employee dependants by</param>
    Public Function GetEmployeeDependants(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.EmployeeDependant)
        ' Same rows as GetEmployeeDependant.
        Dim EmployeeDependantPrst As New Persistence.DBContext.EmployeeDependantPrst(DataContext)
        Return EmployeeDependantPrst.GetAll().Where(Function(EmployeeDependant) EmployeeDependant.ClusterCode = ClusterCode And
                                                     EmployeeDependant.PropertyCode = PropertyCode).Select(Function(EmployeeDependant) EmployeeDependant)
    End Function

    ''' <summary>
    ''' Get employee vacation balances based on cluster and property code
    ''' </summary>
    ''' <param name="DataContext">A datacontext to fetch employee vacation balances within</param>
    ''' <param name="ClusterCode">The cluster code to filter vacation balances by</param>
    ''' <param name="PropertyCode">The property code to filter vacation balances by</param>
    Public Function GetEmployeeVacationBalances(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.EmployeeVacationBalance)
        ' Every vacation balance row of the cluster and property is returned.
        Dim EmployeeVacationBalancePrst As New Persistence.DBContext.EmployeeVacationBalancePrst(DataContext)
        Return EmployeeVacationBalancePrst.GetAll().Where(Function(VacationEntitlement) VacationEntitlement.ClusterCode = ClusterCode And
                                                     VacationEntitlement.PropertyCode = PropertyCode).Select(Function(VacationEntitlement) VacationEntitlement)
    End Function

    ''' <summary>
    ''' Get the employees array of a session
    ''' </summary>
    ''' <param name="DataContext">A datacontext to fetch the employees array within</param>
    ''' <param name="ClusterCode">The cluster code to filter the employees array by</param>
    ''' <param name="PropertyCode">The property code to filter the employees array by</param>
    ''' <param name="SessionID">The session the employees array belongs to</param>
    Public Function GetEmployeesArrayDataSource(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of Entities.EmployeesArray)
        ' Returns the employee array rows of one session in this cluster and property.
        Dim EmployeesArrayPrst As New Persistence.DBContext.EmployeesArrayPrst(DataContext)
        ' SessionID keeps arrays built by other sessions out of this report.
        Return EmployeesArrayPrst.GetAll().Where(Function(Employee) Employee.ClusterCode = ClusterCode And
                                                     Employee.PropertyCode = PropertyCode And
                                                     Employee.SessionID = SessionID).Select(Function(Employee) Employee)
    End Function

#End Region

#Region "Employee External Services Related"

    ''' <summary>
    ''' Get last movement of each employee
    ''' </summary>
    ''' <typeparam name="Result">Data source of the last movements retrieval</typeparam>
    ''' <param name="DataSource">The source data</param>
    ''' <returns>List of last movements</returns>
    Public Function GetLastMovementDataSource(Of Result)(ByVal DataSource As List(Of Result)) As List(Of Result)
        ' This runs in memory on a list that is already loaded. Result must expose these four
        ' properties by name, or GetProperty returns Nothing and the first GetValue call throws.
        Dim ClusterCodeProperty As PropertyInfo = GetType(Result).GetProperty("ClusterCode")
        Dim PropertyCodeProperty As PropertyInfo = GetType(Result).GetProperty("PropertyCode")
        Dim EmployeeNumberProperty As PropertyInfo = GetType(Result).GetProperty("EmployeeNumber")
        Dim MovementDateProperty As PropertyInfo = GetType(Result).GetProperty("MovementDate")
        ' Holds at most one row per cluster, property and employee number. A row is always removed
        ' before its replacement is added, so SingleOrDefault below never finds two matches.
        Dim Results As New List(Of Result)

        For Each pResult As Result In DataSource
            Dim CurrentClusterCode As Object = ClusterCodeProperty.GetValue(pResult)
            Dim CurrentPropertyCode As Object = PropertyCodeProperty.GetValue(pResult)
            Dim CurrentEmployeeNumber As Object = EmployeeNumberProperty.GetValue(pResult)
            Dim CurrentMovementDate As Object = MovementDateProperty.GetValue(pResult)

            ' The Object values are compared with late binding, so they match by value, not by
            ' reference. Each input row scans the whole result list, so the cost grows with the
            ' row count times the number of distinct employees.
            Dim CurrentResult As Result = Results.SingleOrDefault(Function(x) ClusterCodeProperty.GetValue(x) = CurrentClusterCode And
                                                                      PropertyCodeProperty.GetValue(x) = CurrentPropertyCode And
                                                                      EmployeeNumberProperty.GetValue(x) = CurrentEmployeeNumber)
            If CurrentResult IsNot Nothing Then
                ' The comparison is strict, so when two rows share the latest MovementDate, the
                ' one seen first is kept. Example: for one employee with movements on day 3, day 1
                ' and day 5, the day 3 row is kept, day 1 is ignored, and day 5 replaces day 3.
                If MovementDateProperty.GetValue(CurrentResult) < MovementDateProperty.GetValue(pResult) Then
                    Results.Remove(CurrentResult)
                    ' The replacing row goes to the end of the list, so the output order is not
                    ' the input order.
                    Results.Add(pResult)
                End If
            Else
                Results.Add(pResult)
            End If
        Next
        ' An empty DataSource gives an empty list.
        Return Results
    End Function

#End Region

#Region "TK Module Related"
    ''' <summary>
    ''' Get all attendance system records 
    ''' </summary>
    ''' <param name="DataContext">The DataContext to get attendance system records within</param>
    ''' <param name="ClusterCode">The Cluster code to filter attendance system records by</param>
    ''' <param name="PropertyCode">The Property code to filter attendance system records by</param>
    Public Function GetTKAttendanceRecords(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.TKRecord)
        ' Returns all attendance records of the cluster and property, with no date range.
        Dim TKRecordPerst As New Persistence.DBContext.TKRecordPrst(DataContext)
        Return TKRecordPerst.GetAll().Where(Function(TKRecord) TKRecord.ClusterCode = ClusterCode And
                                                     TKRecord.PropertyCode = PropertyCode).Select(Function(TKRecord) TKRecord)
    End Function

    ''' <summary>
    ''' Get all daily sheets 
    ''' </summary>
    ''' <param name="DataContext">The DataContext to get daily sheets within</param>
    ''' <param name="ClusterCode">The Cluster code to filter daily sheets by</param>
    ''' <param name="PropertyCode">The Property code to filter daily sheets by</param>
    Public Function GetTKDailySheets(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.TKDailySheet)
        ' Returns all daily sheets of the cluster and property, with no date range.
        Dim TKDailySheetPrst As New Persistence.DBContext.TKDailySheetPrst(DataContext)
        Return TKDailySheetPrst.GetAll().Where(Function(TKDailySheet) TKDailySheet.ClusterCode = ClusterCode And
                                                     TKDailySheet.PropertyCode = PropertyCode).Select(Function(TKDailySheet) TKDailySheet)
    End Function
#End Region

End Module
End Namespace
