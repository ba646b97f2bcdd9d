' Builds the data behind the personnel action form report and registers its filter, print and
' variable options. getDatasource first checks the filters. For each of unit, grade, occupation
' and salary, it then turns the cached, filter-joined employee movements into view rows, passes
' them through GetLastMovementDataSource, and adds a filler row for every listed employee who
' still has none. After the four movement sets it appends the employees, the termination reasons
' and the property. FilterView, EmployeeMovementList and EmployeesList are computed on first read
' and then kept, so ClusterCode, PropertyCode and the filter criteria must be set before any of
' them is touched. For the custom report designer, GetCustomDatasource and GetCustomRelationList
' supply data source objects and the relations that tie child sets to the Employee set.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.PersonalActionForm
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Entities
Namespace Bayan.Business.Reports
Partial Public Class PersonnelActionForm
    Inherits HRBase


    ''' <summary>
    ''' The single main view is named by the type name of the form's Employee view. DataSetNames
    ''' yields the same string, and GetCustomRelationList uses NameOf on the same type, so all three
    ''' agree on "Employee".
    ''' </summary>
    Public Overrides ReadOnly Property MainViews() As List(Of String)
        Get
            Dim views As New List(Of String)
            views.Add(GetType(Views.BuiltIn.HR.PersonalActionForm.Employee).Name)
            Return views
        End Get
    End Property
    Public Overrides ReadOnly Property ReportID() As Constants.ReportType
        Get
            Return Constants.ReportType.PersonnelActionForm
        End Get
    End Property

    Public Overrides ReadOnly Property AllowCustomization() As Boolean
        Get

            Return True
        End Get
    End Property
    ''' <summary>
    ''' Declares exactly one data set, named like the main view; this is the name the custom
    ''' relations use as their parent for every employee-level child set.
    ''' </summary>
    Public Overrides ReadOnly Property DataSetNames() As List(Of String)
        Get
            Dim dataSet As List(Of String) = New List(Of String)
            Dim emp As New Views.BuiltIn.HR.PersonalActionForm.Employee
            dataSet.Add(emp.GetType.Name)
            Return dataSet
        End Get
    End Property

    ''' <summary>
    ''' Only forwards the connection string and source to HRBase. No cache is filled here;
    ''' FilterView, EmployeesList and EmployeeMovementList load on their first read.
    ''' </summary>
    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub
    ''' <summary>
    ''' getDatasource throws ReportException whenever this is False. A filter counts as usable only
    ''' when cluster, property and session are all non-empty, and IsNullOrEmpty treats an empty
    ''' string the same as Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) Then
                Return False
            ElseIf String.IsNullOrEmpty(SessionID) Then
                Return False
            End If
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Returns seven lists in the order they are added: unit, grade, occupation and salary
    ''' movements, then employees, termination reasons and the property. The four movement sets are
    ''' built the same way: builder rows go through GetLastMovementDataSource, then filler rows are
    ''' added. As a result, every employee in EmployeesList appears at least once in each movement
    ''' set.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New ReportException
        End If

        ' Receives the result sets in the order the steps below add them.
        Dim lst As New List(Of System.Collections.IEnumerable)

        'setting the unit movement
        Dim UnitLastMovement = GetLastMovementDataSource(Of Views.BuiltIn.HR.PersonalActionForm.UnitMovement)(GetAdminUnitMovemntDataSource)
        ' Padding step. An employee with no unit movement still gets a row, whose previous unit is
        ' the employee's current unit. Example: employees 100 and 200, where only 100 has a
        ' movement. Employee 200 gets a row with PreviousUnitID set to its own UnitID, and no new
        ' unit, movement date or reason.
        For Each emp In EmployeesList
            If Not UnitLastMovement.Any(Function(x) x.EmployeeNumber = emp.EmployeeNumber) Then

                Dim unitMovement As New Views.BuiltIn.HR.PersonalActionForm.UnitMovement
                ' The unit is looked up with the report's ClusterCode and PropertyCode, while the
                ' grade and occupation lookups below use the employee's own codes. The filler row
                ' keeps the employee's direct unit; nothing here swaps in a level-1 parent the way
                ' GetAdminUnitMovemntDataSource does for the new side.
                Dim unit = ST.GetAdminUnit(ClusterCode, PropertyCode, emp.UnitID)
                With unitMovement
                    .ClusterCode = emp.ClusterCode
                    .PropertyCode = emp.PropertyCode
                    .EmployeeNumber = emp.EmployeeNumber
                    .PreviousUnitID = emp.UnitID
                    ' The null-conditional reads leave code and names as Nothing when no unit
                    ' matches UnitID, so such an employee gets a row with only the ids and keys
                    ' filled.
                    .PreviousUnitCode = unit?.UnitCode
                    .PreviousUnitName = unit?.UnitName
                    .PreviousUnitNameAlternate = unit?.UnitNameAlternate
                End With
                UnitLastMovement.Add(unitMovement)
            End If
        Next
        lst.Add(UnitLastMovement)

        'setting the grade movement
        Dim GradeLastMovement = GetLastMovementDataSource(Of Views.BuiltIn.HR.PersonalActionForm.GradeMovement)(GetGradeMovementDataSource)
        For Each emp In EmployeesList
            ' Same padding rule for grades: the employee's current GradeCode becomes the previous
            ' grade, and the grade names stay Nothing if ST.GetGrade finds no match.
            If Not GradeLastMovement.Any(Function(x) x.EmployeeNumber = emp.EmployeeNumber) Then
                Dim gradeMovement As New Views.BuiltIn.HR.PersonalActionForm.GradeMovement
                Dim grade = ST.GetGrade(emp.ClusterCode, emp.PropertyCode, emp.GradeCode)
                With gradeMovement
                    .ClusterCode = emp.ClusterCode
                    .PropertyCode = emp.PropertyCode
                    .EmployeeNumber = emp.EmployeeNumber
                    .PreviousGradeCode = emp.GradeCode
                    .PreviousGradeName = grade?.GradeName
                    .PreviousGradeNameAlternate = grade?.GradeNameAlternate
                End With
                GradeLastMovement.Add(gradeMovement)
            End If
        Next
        lst.Add(GradeLastMovement)
        'setting the Occupation movement
        Dim OccupationLastMovement = GetLastMovementDataSource(Of Views.BuiltIn.HR.PersonalActionForm.OccupationMovement)(GetOccupationMovementDataSource)
        For Each emp In EmployeesList
            ' Same padding rule for occupations, with the current OccupationCode as the previous
            ' occupation and names left Nothing when the lookup finds nothing.
            If Not OccupationLastMovement.Any(Function(x) x.EmployeeNumber = emp.EmployeeNumber) Then
                Dim OccupationMovement As New Views.BuiltIn.HR.PersonalActionForm.OccupationMovement
                Dim occupation = ST.GetOccupation(emp.ClusterCode, emp.PropertyCode, emp.OccupationCode)
                With OccupationMovement
                    .ClusterCode = emp.ClusterCode
                    .PropertyCode = emp.PropertyCode
                    .EmployeeNumber = emp.EmployeeNumber
                    .PreviousOccupationCode = emp.OccupationCode
                    .PreviousOccupationName = occupation?.OccupationName
                    .PreviousOccupationNameAlternate = occupation?.OccupationNameAlternate
                End With
                OccupationLastMovement.Add(OccupationMovement)
            End If
        Next
        lst.Add(OccupationLastMovement)

        'setting the Salary movement
        Dim SalaryLastMovement = GetLastMovementDataSource(Of Views.BuiltIn.HR.PersonalActionForm.SalaryMovement)(GetSalaryMovementDataSource)
        For Each emp In EmployeesList
            ' Salary filler rows carry only the current basic salary as PreviousSalary.
            ' IncreaseAmount, NewSalary and MovementDate keep their type defaults, so an employee
            ' with no raise shows one row holding just the present pay.
            If Not SalaryLastMovement.Any(Function(x) x.EmployeeNumber = emp.EmployeeNumber) Then
                Dim SalaryMovement As New Views.BuiltIn.HR.PersonalActionForm.SalaryMovement
                With SalaryMovement
                    .ClusterCode = emp.ClusterCode
                    .PropertyCode = emp.PropertyCode
                    .EmployeeNumber = emp.EmployeeNumber
                    .PreviousSalary = emp.CurrentBasicSalary
                End With
                SalaryLastMovement.Add(SalaryMovement)
            End If
        Next

        lst.Add(SalaryLastMovement)

        ' These three sets get no filler rows. The termination reasons cover the whole property
        ' regardless of the employee filter, and the property set always holds exactly one entry.
        lst.Add(GetEmployeesDataSource)
        lst.Add(GetTerminationReasonsDataSource)
        lst.Add(GetPropertyDataSource)
        Return lst
    End Function

    ''' <summary>
    ''' Shared by the EmployeeMovementList and EmployeesList joins, so both narrow their data by the
    ''' same filter rows.
    ''' </summary>
    Public ReadOnly Property FilterView As IQueryable(Of FilterView)
        Get
            ' GetFilterView runs only on the first read; later reads return the same IQueryable
            ' object that was stored then.
            If _FilterView Is Nothing Then _FilterView = GetFilterView()
            Return _FilterView
        End Get
    End Property
    Private _FilterView As IQueryable(Of FilterView)
#Region "Data Source Objects property"
    ''' <summary>
    ''' Loads every movement for the report's cluster and property, then keeps those whose cluster,
    ''' property and employee number match a filter row. ToList runs the joined query once, and all
    ''' four movement builders read this same cached list. A filter row repeated for one employee
    ''' repeats that employee's movements, because a join yields one result per matching pair.
    ''' </summary>
    Public ReadOnly Property EmployeeMovementList As List(Of EmployeeMovement)
        Get
            If _EmployeeMovements Is Nothing Then

                Dim lst As IQueryable(Of EmployeeMovement) =
                             HR.GetEmployeeMovementsByPropertyCode(ClusterCode, PropertyCode)
                _EmployeeMovements = (From EmployeeMovement In lst
                        Join Filter In FilterView
                            On EmployeeMovement.ClusterCode Equals Filter.ClusterCode And
                               EmployeeMovement.PropertyCode Equals Filter.PropertyCode And
                               EmployeeMovement.EmployeeNumber Equals Filter.EmployeeNumber
                              Select EmployeeMovement).ToList()
            End If
            Return _EmployeeMovements
        End Get
    End Property
    Private _EmployeeMovements As List(Of EmployeeMovement)

#End Region
#Region "Filter Tab"

#Region "Filter Mode"
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get

    End Property
#End Region

#End Region

#Region "Data Source Objects"
    ''' <summary>
    ''' Employees of the report's cluster and property, narrowed to the filter by the same three-key
    ''' join used for movements, materialised once and cached. This list drives the padding loops in
    ''' getDatasource, so an employee missing here gets no filler rows in any movement set.
    ''' </summary>
    Public ReadOnly Property EmployeesList As List(Of Employee)
        Get
            If _EmployeesList Is Nothing Then
                _EmployeesList = _
                   (From Employees In ST.GetEmployees(ClusterCode, PropertyCode, True)
                             Join Filter In FilterView
                               On Employees.ClusterCode Equals Filter.ClusterCode And
                                  Employees.PropertyCode Equals Filter.PropertyCode And
                                  Employees.EmployeeNumber Equals Filter.EmployeeNumber
                        Select Employees).ToList()
            End If

            Return _EmployeesList

        End Get
    End Property
    Private _EmployeesList As List(Of Employee)
#End Region

#Region "Get Source data model"

    ''' <summary>
    ''' Turns each cached movement that has a unit part into a UnitMovement row. Reason code and
    ''' names come from the movement, the date and old and new unit ids come from the unit part.
    ''' Reason names are read only when MovementReasonCode is set. Old and new unit codes and names
    ''' are left Nothing when the matching admin unit navigation is missing.
    ''' </summary>
    Private Function GetAdminUnitMovemntDataSource() As List(Of Views.BuiltIn.HR.PersonalActionForm.UnitMovement)
        Dim lst = (From EmployeeMovement As EmployeeMovement In EmployeeMovementList
                       Where EmployeeMovement.EmployeeMovementUnit IsNot Nothing
                   Select New Views.BuiltIn.HR.PersonalActionForm.UnitMovement With {
                          .ClusterCode = EmployeeMovement.ClusterCode,
                          .PropertyCode = EmployeeMovement.PropertyCode,
                          .EmployeeNumber = EmployeeMovement.EmployeeNumber,
                          .ReferanceNumber = EmployeeMovement.ReferenceNumber,
                          .MovementReasonCode = EmployeeMovement.MovementReasonCode,
                          .MovementReasonName = If(EmployeeMovement.MovementReasonCode Is Nothing, Nothing,
                                                   EmployeeMovement.MovementReason.MovementReasonName),
                          .MovementReasonNameAlternate = If(EmployeeMovement.MovementReasonCode Is Nothing, Nothing,
                                                   EmployeeMovement.MovementReason.MovementReasonNameAlternate),
                          .MovementDate = EmployeeMovement.EmployeeMovementUnit.StartDate,
                          .PreviousUnitID = EmployeeMovement.EmployeeMovementUnit.OldUnitID,
                          .PreviousUnitName = If(EmployeeMovement.EmployeeMovementUnit.OldAdminUnit Is Nothing,
                                                 Nothing, EmployeeMovement.EmployeeMovementUnit.OldAdminUnit.UnitName),
                          .PreviousUnitNameAlternate = If(EmployeeMovement.EmployeeMovementUnit.OldAdminUnit Is Nothing,
                                                  Nothing, EmployeeMovement.EmployeeMovementUnit.OldAdminUnit.UnitNameAlternate),
                          .PreviousUnitCode = If(EmployeeMovement.EmployeeMovementUnit.OldAdminUnit Is Nothing,
                                                  Nothing, EmployeeMovement.EmployeeMovementUnit.OldAdminUnit.UnitCode),
                          .NewUnitName = If(EmployeeMovement.EmployeeMovementUnit.NewAdminUnit Is Nothing,
                                                  Nothing, EmployeeMovement.EmployeeMovementUnit.NewAdminUnit.UnitName),
                          .NewUnitNameAlternate = If(EmployeeMovement.EmployeeMovementUnit.NewAdminUnit Is Nothing,
                                                  Nothing, EmployeeMovement.EmployeeMovementUnit.NewAdminUnit.UnitNameAlternate),
                          .NewUnitCode = If(EmployeeMovement.EmployeeMovementUnit.NewAdminUnit Is Nothing,
                                                 Nothing, EmployeeMovement.EmployeeMovementUnit.NewAdminUnit.UnitCode),
                          .NewUnitID = EmployeeMovement.EmployeeMovementUnit.NewUnitID
                    }
                   ).ToList
        Dim unitMovements = lst.ToList

        ' The new side of each row is lifted in the hierarchy: among the units
        ' ST.GetParentAdminUnits returns for NewUnitID, the one at UnitLevel 1 overwrites the new
        ' unit's id, code and names. The previous side keeps the direct old unit. Example: a move
        ' into a unit whose returned level-1 unit has id 10 is reported with NewUnitID 10.
        For Each UnitMovement In unitMovements
            ' SingleOrDefault gives Nothing when no returned unit is at level 1, which leaves the
            ' direct new unit in place. It throws InvalidOperationException when more than one
            ' returned unit is at level 1.
            Dim Unit = ST.GetParentAdminUnits(ClusterCode, PropertyCode, UnitMovement.NewUnitID).Where(Function(x) x.UnitLevel = 1).SingleOrDefault()
            If Unit IsNot Nothing Then
                UnitMovement.NewUnitName = Unit.UnitName
                UnitMovement.NewUnitNameAlternate = Unit.UnitNameAlternate
                UnitMovement.NewUnitID = Unit.UnitID
                UnitMovement.NewUnitCode = Unit.UnitCode
            End If
        Next

        ' These rows reach getDatasource with the level-1 replacement already applied, before
        ' GetLastMovementDataSource sees them.
        Return unitMovements

    End Function
    ''' <summary>
    ''' Follows the unit builder's pattern for movements with a grade part. Old and new grade codes
    ''' are copied directly, and names come from the OldGrade and NewGrade navigations, staying
    ''' Nothing when those are missing. No hierarchy adjustment is made for grades.
    ''' </summary>
    Private Function GetGradeMovementDataSource() As List(Of Views.BuiltIn.HR.PersonalActionForm.GradeMovement)
        Dim lst = From EmployeeMovement As EmployeeMovement In EmployeeMovementList
                                Where EmployeeMovement.EmployeeMovementGrade IsNot Nothing
                              Select New Views.BuiltIn.HR.PersonalActionForm.GradeMovement With {
                                  .ClusterCode = EmployeeMovement.ClusterCode,
                                  .PropertyCode = EmployeeMovement.PropertyCode,
                                  .EmployeeNumber = EmployeeMovement.EmployeeNumber,
                                  .ReferanceNumber = EmployeeMovement.ReferenceNumber,
                                  .MovementReasonCode = EmployeeMovement.MovementReasonCode,
                                  .MovementReasonName = If(EmployeeMovement.MovementReasonCode Is Nothing, Nothing,
                                                               EmployeeMovement.MovementReason.MovementReasonName),
                                  .MovementReasonNameAlternate = If(EmployeeMovement.MovementReasonCode Is Nothing, Nothing,
                                                               EmployeeMovement.MovementReason.MovementReasonNameAlternate),
                                  .MovementDate = EmployeeMovement.EmployeeMovementGrade.StartDate,
                                  .PreviousGradeCode = EmployeeMovement.EmployeeMovementGrade.OldGradeCode,
                                  .NewGradeCode = EmployeeMovement.EmployeeMovementGrade.NewGradeCode,
                                  .PreviousGradeName = If(EmployeeMovement.EmployeeMovementGrade.OldGrade Is Nothing,
                                                             Nothing, EmployeeMovement.EmployeeMovementGrade.OldGrade.GradeName),
                                  .PreviousGradeNameAlternate = If(EmployeeMovement.EmployeeMovementGrade.OldGrade Is Nothing,
                                                             Nothing, EmployeeMovement.EmployeeMovementGrade.OldGrade.GradeNameAlternate),
                                  .NewGradeName = If(EmployeeMovement.EmployeeMovementGrade.NewGrade Is Nothing,
                                                             Nothing, EmployeeMovement.EmployeeMovementGrade.NewGrade.GradeName),
                                  .NewGradeNameAlternate = If(EmployeeMovement.EmployeeMovementGrade.NewGrade Is Nothing,
                                                             Nothing, EmployeeMovement.EmployeeMovementGrade.NewGrade.GradeNameAlternate)
                            }

        Return lst.ToList
    End Function
    ''' <summary>
    ''' Mirrors the grade builder for the occupation part. Each set is dated by its own part's
    ''' StartDate, so one movement that changes unit, grade and occupation together yields a row in
    ''' each of the three sets, each with its own date.
    ''' </summary>
    Private Function GetOccupationMovementDataSource() As List(Of Views.BuiltIn.HR.PersonalActionForm.OccupationMovement)
        Dim lst = From EmployeeMovement As EmployeeMovement In EmployeeMovementList
                            Where EmployeeMovement.EmployeeMovementOccupation IsNot Nothing
                          Select New Views.BuiltIn.HR.PersonalActionForm.OccupationMovement With {
                              .ClusterCode = EmployeeMovement.ClusterCode,
                              .PropertyCode = EmployeeMovement.PropertyCode,
                              .EmployeeNumber = EmployeeMovement.EmployeeNumber,
                              .ReferanceNumber = EmployeeMovement.ReferenceNumber,
                              .MovementReasonCode = EmployeeMovement.MovementReasonCode,
                              .MovementReasonName = If(EmployeeMovement.MovementReasonCode Is Nothing, Nothing,
                                                               EmployeeMovement.MovementReason.MovementReasonName),
                              .MovementReasonNameAlternate = If(EmployeeMovement.MovementReasonCode Is Nothing, Nothing,
                                                               EmployeeMovement.MovementReason.MovementReasonNameAlternate),
                              .MovementDate = EmployeeMovement.EmployeeMovementOccupation.StartDate,
                              .PreviousOccupationCode = EmployeeMovement.EmployeeMovementOccupation.OldOccupationCode,
                              .NewOccupationCode = EmployeeMovement.EmployeeMovementOccupation.NewOccupationCode,
                              .PreviousOccupationName = If(EmployeeMovement.EmployeeMovementOccupation.OldOccupation Is Nothing,
                                                             Nothing, EmployeeMovement.EmployeeMovementOccupation.OldOccupation.OccupationName),
                              .PreviousOccupationNameAlternate = If(EmployeeMovement.EmployeeMovementOccupation.OldOccupation Is Nothing,
                                                             Nothing, EmployeeMovement.EmployeeMovementOccupation.OldOccupation.OccupationNameAlternate),
                              .NewOccupationName = If(EmployeeMovement.EmployeeMovementOccupation.NewOccupation Is Nothing,
                                                             Nothing, EmployeeMovement.EmployeeMovementOccupation.NewOccupation.OccupationName),
                              .NewOccupationNameAlternate = If(EmployeeMovement.EmployeeMovementOccupation.NewOccupation Is Nothing,
                                                             Nothing, EmployeeMovement.EmployeeMovementOccupation.NewOccupation.OccupationNameAlternate)
                        }
        Return lst.ToList
    End Function
    ''' <summary>
    ''' Keeps movements with an increase part and copies its old salary, increase amount and new
    ''' salary unchanged; nothing is recomputed. With OldBasicSalary 1000, IncreaseAmount 200 and
    ''' NewBasicSalary 1200, the row shows exactly those three stored values.
    ''' </summary>
    Private Function GetSalaryMovementDataSource() As List(Of Views.BuiltIn.HR.PersonalActionForm.SalaryMovement)
        Dim lst = From EmployeeMovement As EmployeeMovement In EmployeeMovementList
                                Where EmployeeMovement.EmployeeMovementIncreas IsNot Nothing
                              Select New Views.BuiltIn.HR.PersonalActionForm.SalaryMovement With {
                                  .ClusterCode = EmployeeMovement.ClusterCode,
                                  .PropertyCode = EmployeeMovement.PropertyCode,
                                  .EmployeeNumber = EmployeeMovement.EmployeeNumber,
                                  .ReferanceNumber = EmployeeMovement.ReferenceNumber,
                                  .MovementReasonCode = EmployeeMovement.MovementReasonCode,
                                  .MovementReasonName = If(EmployeeMovement.MovementReasonCode Is Nothing, Nothing,
                                                               EmployeeMovement.MovementReason.MovementReasonName),
                                  .MovementReasonNameAlternate = If(EmployeeMovement.MovementReasonCode Is Nothing, Nothing,
                                                               EmployeeMovement.MovementReason.MovementReasonNameAlternate),
                                  .MovementDate = EmployeeMovement.EmployeeMovementIncreas.StartDate,
                                  .PreviousSalary = If(EmployeeMovement.EmployeeMovementIncreas Is Nothing,
                                                       0, EmployeeMovement.EmployeeMovementIncreas.OldBasicSalary),
                                  .IncreaseAmount = If(EmployeeMovement.EmployeeMovementIncreas Is Nothing,
                                                       0, EmployeeMovement.EmployeeMovementIncreas.IncreaseAmount),
                                  .NewSalary = If(EmployeeMovement.EmployeeMovementIncreas Is Nothing,
                                                       0, EmployeeMovement.EmployeeMovementIncreas.NewBasicSalary)
                            }
        Return lst.ToList
    End Function
    ''' <summary>
    ''' Lists every termination reason returned for the report's cluster and property, copied field
    ''' by field into the form's view type; the employee filter plays no part here.
    ''' </summary>
    Private Function GetTerminationReasonsDataSource() As List(Of Views.BuiltIn.HR.PersonalActionForm.TerminationReason)
        Dim lst = (From TerminationReason In ST.GetTerminationReasons(ClusterCode, PropertyCode)
                   Select New Views.BuiltIn.HR.PersonalActionForm.TerminationReason() With {.ClusterCode = TerminationReason.ClusterCode,
                    .PropertyCode = TerminationReason.PropertyCode,
                    .TerminationReasonCode = TerminationReason.TerminationReasonCode,
                    .TerminationReasonName = TerminationReason.TerminationReasonName,
                    .TerminationReasonNameAlternate = TerminationReason.TerminationReasonNameAlternate
                    }).ToList()
        Return lst
    End Function
    ''' <summary>
    ''' Always returns a one-element list, so the report has exactly one property row. When
    ''' ST.GetProperty finds nothing, that element is a fresh Property with every field at its
    ''' default rather than an empty list.
    ''' </summary>
    Public Function GetPropertyDataSource() As List(Of Views.BuiltIn.General.Property)
        Dim Prop = ST.GetProperty(ClusterCode, PropertyCode)
        Dim lst As New Views.BuiltIn.General.Property()
        If Prop IsNot Nothing Then
            lst.ClusterCode = Prop.ClusterCode
            lst.PropertyCode = Prop.PropertyCode
            lst.PropertyName = Prop.PropertyName
            lst.PropertyNameAlternate = Prop.PropertyNameAlternate
            lst.PropertyPOBox = Prop.PropertyPOBox
            lst.PropertyPhone = Prop.PropertyPhone
            lst.PropertyMobile = Prop.PropertyMobile
            lst.PropertyAddress = Prop.PropertyAddress
            lst.PropertyAddressAlternate = Prop.PropertyAddressAlternate
            lst.SocialSecurityPropertyNumber = Prop.SocialSecurityPropertyNumber
            lst.SocialSecurityPropertyName = Prop.SocialSecurityPropertyName
            lst.PropertyIncomeTaxNumber = Prop.PropertyIncomeTaxNumber
        End If
        Dim list As New List(Of Views.BuiltIn.General.Property)
        list.Add(lst)
        Return list
    End Function

#End Region


    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The report layout is not built in code; its stored definition bytes are fetched through the
    ''' Reports Functions helper by report enum.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.PersonnelActionForm)
    End Function

    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function


    Public Overrides Sub RegisterDateOptions()

    End Sub

    Public Overrides Sub RegisterGroupingOptions()
    End Sub

    ''' <summary>
    ''' The flags are combined with Or into one value, so employee, employee type, admin unit and
    ''' occupation multi-selection are all registered in one call.
    ''' </summary>
    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or
                                    MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or
                                    MultiSelectionArrays.Occupations)

    End Sub

    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

    End Sub
    ''' <summary>
    ''' Adds the employee status option, then a combo box of form types read from the
    ''' PersonnelActionFormOptions resource. Its label is the lexicon text for "PAFType", and
    ''' RegisterVariables reads the selection back by that same label, so both lookups must stay in
    ''' step.
    ''' </summary>
    Public Overrides Sub RegisterOtherOptions()

        AddEmployeeStatusOption()

        Dim Rm As New Resources.ResourceManager
        ' Sorting by Key fixes the combo order to the resource keys, not to their display text.
        Dim ListSorce = Rm.GetKeyValuePairsList(Of String)(Resources.ResourceType.PersonnelActionFormOptions) _
                              .OrderBy(Function(x) x.Key)
        Dim OtherOption As List(Of FilterSource(Of String, String)) = Helper.GetFilterSourceView(Of String, String)(ListSorce)
        Helper.AddOtherOptionsToFilterCriteiraObj(FilterCriteiraObj,
                                               OtherOption,
                                              OtherOptionsEnum.ComboBox,
                                              Lexicon.GetLexiconText("PAFType")
                                              )

    End Sub

    Public Overrides Sub RegisterPrintOptions()
        ' A single print option, colour printing, keyed by the enum's integer value and shown with
        ' its lexicon text. TextField and ValueField name the KeyValuePair properties Value and
        ' Key, and ValueType Int32 matches that key type.
        Dim lstPrintOption As New List(Of KeyValuePair(Of Int32, String))
        lstPrintOption.Add(New KeyValuePair(Of Int32, String)(PrintOptions.PrintInColors, Lexicon.GetLexiconText(PrintOptions.PrintInColors.ToString)))
        FilterCriteiraObj.PrintOptionsSelection.DataSource = lstPrintOption
        FilterCriteiraObj.PrintOptionsSelection.TextField = "Value"
        FilterCriteiraObj.PrintOptionsSelection.ValueField = "Key"
        FilterCriteiraObj.PrintOptionsSelection.ValueType = GetType(Int32)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
    End Sub
    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return GetReportMainTitle(ReportEnum.PersonnelActionForm, MainTitleDetailPartEnum.None)
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Fills the variables the report layout reads: the main title, the logo and property name from
    ''' the master page helper, a SortByCode flag and the chosen form type.
    ''' </summary>
    Public Overrides Sub RegisterVariables()
        ReportVariables.Add("MasterReportTitleVariable", ReportMainTitle)
        ' The master page helper takes cluster, property, user and the alternate-names choice from
        ' the filter's common variables, not from this object's ClusterCode and PropertyCode.
        Dim MasterPageVariables = Helper.GetMasterPageVariables(DataContext,
                                                       FilterCriteiraObj.CommonVeriables.ClusterCode,
                                                       FilterCriteiraObj.CommonVeriables.PropertyCode,
                                                       FilterCriteiraObj.CommonVeriables.UserID,
                                                       FilterCriteiraObj.CommonVeriables.DisplayAlternateNames)
        ReportVariables.Add("ReportLogoVariable", MasterPageVariables.ReportLogoVariable)
        ReportVariables.Add("PropertyNameVariable", MasterPageVariables.PropertyNameVariable)

        ' True only when the chosen sort option is EmployeeCode; any other choice gives False.
        ReportVariables.Add("SortByCode", Helper.GetSortByOption(FilterCriteiraObj) = ReportSortingOption.EmployeeCode)
        ' Reads back the combo selection registered in RegisterOtherOptions, found by the same
        ' lexicon label.
        Dim PAFType As String = Helper.GetStringSingleValue(FilterCriteiraObj,
                                                          Lexicon.GetLexiconText("PAFType"))

        ReportVariables.Add("PAFType", PAFType)
    End Sub


    ''' <summary>
    ''' Builds a fresh set of designer data sources on every read. One filter view from
    ''' GetFilterView(True), separate from the cached FilterView property, is shared by the eleven
    ''' employee-related sources. TerminationReason and Property1 get no filter view and keep
    ''' whatever scope their own constructors give them.
    ''' </summary>
    Protected Overrides ReadOnly Property GetCustomDatasource As List(Of CustomReport.DataSource.Base.Base)
        Get
            Dim list As New List(Of CustomReport.DataSource.Base.Base)
            Dim FilterView As IQueryable(Of FilterView) = GetFilterView(True)
            Dim EmployeeProfile As New CustomReport.DataSource.EmployeeProfile(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            EmployeeProfile.FilterView = FilterView
            Dim UnitEmployeeMovement As New CustomReport.DataSource.UnitEmployeeMovement(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            UnitEmployeeMovement.FilterView = FilterView
            Dim OccupationEmployeeMovement As New CustomReport.DataSource.OccupationEmployeeMovement(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            OccupationEmployeeMovement.FilterView = FilterView
            Dim GradeEmployeeMovement As New CustomReport.DataSource.GradeEmployeeMovement(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            GradeEmployeeMovement.FilterView = FilterView
            Dim SalaryEmployeeMovement As New CustomReport.DataSource.SalaryEmployeeMovement(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            SalaryEmployeeMovement.FilterView = FilterView
            Dim EmployeeCurrentBalance As New CustomReport.DataSource.EmployeeCurrentBalance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            EmployeeCurrentBalance.FilterView = FilterView
            Dim EmployeeTicketBalance As New CustomReport.DataSource.EmployeeTicketBalance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            EmployeeTicketBalance.FilterView = FilterView
            Dim EmployeeVacationEntitlement As New CustomReport.DataSource.EmployeeVacationEntitlement(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            EmployeeVacationEntitlement.FilterView = FilterView
            Dim EmployeeDependant As New CustomReport.DataSource.EmployeeDependant(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            EmployeeDependant.FilterView = FilterView
            Dim EmployeeProfileAllowance As New CustomReport.DataSource.PersonalActionForm.EmployeeProfileAllowance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            EmployeeProfileAllowance.FilterView = FilterView
            Dim EmployeePropertyAllowance As New CustomReport.DataSource.PersonalActionForm.EmployeePropertyAllowance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            EmployeePropertyAllowance.FilterView = FilterView
            Dim TerminationReason As New CustomReport.DataSource.TerminationReason(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            Dim Property1 As New CustomReport.DataSource.Property(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)


            list.Add(EmployeeProfile)
            list.Add(UnitEmployeeMovement)
            list.Add(OccupationEmployeeMovement)
            list.Add(GradeEmployeeMovement)
            list.Add(SalaryEmployeeMovement)
            list.Add(EmployeeCurrentBalance)
            list.Add(EmployeeTicketBalance)
            list.Add(EmployeeVacationEntitlement)
            list.Add(EmployeeProfileAllowance)
            list.Add(EmployeePropertyAllowance)
            list.Add(EmployeeDependant)
            list.Add(TerminationReason)
            list.Add(Property1)

            Return list
        End Get
    End Property
    ''' <summary>
    ''' Builds the relation list anew on every read. Each child set except the last is tied to
    ''' Employee on the shared employee key columns. Names come from NameOf, so they match the type
    ''' names used as data set names, except one child given as the literal
    ''' "EmployeeVacationBalance".
    ''' </summary>
    Protected Overrides ReadOnly Property GetCustomRelationList As List(Of Relation)
        Get
            Dim relations As New List(Of Relation)
            relations.Add(New Relation() With {.ParentName = NameOf(Views.BuiltIn.HR.PersonalActionForm.Employee),
                                               .ParentColumns = Relation.GetEmployeeKeyColumns,
                                               .ChildName = NameOf(Views.BuiltIn.HR.PersonalActionForm.GradeMovement),
                                               .ChildColumns = Relation.GetEmployeeKeyColumns
                                               })
            relations.Add(New Relation() With {.ParentName = NameOf(Views.BuiltIn.HR.PersonalActionForm.Employee),
                                               .ParentColumns = Relation.GetEmployeeKeyColumns,
                                               .ChildName = NameOf(Views.BuiltIn.HR.PersonalActionForm.UnitMovement),
                                               .ChildColumns = Relation.GetEmployeeKeyColumns
                                               })
            relations.Add(New Relation() With {.ParentName = NameOf(Views.BuiltIn.HR.PersonalActionForm.Employee),
                                               .ParentColumns = Relation.GetEmployeeKeyColumns,
                                               .ChildName = NameOf(Views.BuiltIn.HR.PersonalActionForm.OccupationMovement),
                                               .ChildColumns = Relation.GetEmployeeKeyColumns
                                               })
            relations.Add(New Relation() With {.ParentName = NameOf(Views.BuiltIn.HR.PersonalActionForm.Employee),
                                               .ParentColumns = Relation.GetEmployeeKeyColumns,
                                               .ChildName = NameOf(Views.BuiltIn.HR.PersonalActionForm.SalaryMovement),
                                               .ChildColumns = Relation.GetEmployeeKeyColumns
                                               })
            relations.Add(New Relation() With {.ParentName = NameOf(Views.BuiltIn.HR.PersonalActionForm.Employee),
                                               .ParentColumns = Relation.GetEmployeeKeyColumns,
                                               .ChildName = NameOf(CustomReport.DataSource.EmployeeDependant),
                                               .ChildColumns = Relation.GetEmployeeKeyColumns
                                               })
            relations.Add(New Relation() With {.ParentName = NameOf(Views.BuiltIn.HR.PersonalActionForm.Employee),
                                               .ParentColumns = Relation.GetEmployeeKeyColumns,
                                               .ChildName = NameOf(CustomReport.DataSource.PersonalActionForm.EmployeeProfileAllowance),
                                               .ChildColumns = Relation.GetEmployeeKeyColumns
                                               })
            relations.Add(New Relation() With {.ParentName = NameOf(Views.BuiltIn.HR.PersonalActionForm.Employee),
                                               .ParentColumns = Relation.GetEmployeeKeyColumns,
                                               .ChildName = NameOf(CustomReport.DataSource.PersonalActionForm.EmployeePropertyAllowance),
                                               .ChildColumns = Relation.GetEmployeeKeyColumns
                                               })
            relations.Add(New Relation() With {.ParentName = NameOf(Views.BuiltIn.HR.PersonalActionForm.Employee),
                                               .ParentColumns = Relation.GetEmployeeKeyColumns,
                                               .ChildName = NameOf(CustomReport.DataSource.EmployeeTicketBalance),
                                               .ChildColumns = Relation.GetEmployeeKeyColumns
                                               })
            relations.Add(New Relation() With {.ParentName = NameOf(Views.BuiltIn.HR.PersonalActionForm.Employee),
                                               .ParentColumns = Relation.GetEmployeeKeyColumns,
                                               .ChildName = "EmployeeVacationBalance",
                                               .ChildColumns = Relation.GetEmployeeKeyColumns
                                               })
            relations.Add(New Relation() With {.ParentName = NameOf(Views.BuiltIn.HR.PersonalActionForm.Employee),
                                               .ParentColumns = Relation.GetEmployeeKeyColumns,
                                               .ChildName = NameOf(CustomReport.DataSource.EmployeeVacationEntitlement),
                                               .ChildColumns = Relation.GetEmployeeKeyColumns
                                               })
            relations.Add(New Relation() With {.ParentName = NameOf(Views.BuiltIn.HR.PersonalActionForm.Employee),
                                               .ParentColumns = Relation.GetEmployeeKeyColumns,
                                               .ChildName = NameOf(CustomReport.DataSource.TerminationReason),
                                               .ChildColumns = Relation.GetEmployeeKeyColumns
                                               })
            ' Direction is reversed here: the property view is the parent of Employee, joined on
            ' the cluster and property columns named in the two arrays.
            relations.Add(New Relation() With {.ParentName = NameOf(CustomReport.DataSource.AR3.PropertyView),
                                               .ParentColumns = {"ClusterCode", "ProeprtyCode"},
                                               .ChildName = NameOf(Views.BuiltIn.HR.PersonalActionForm.Employee),
                                               .ChildColumns = {"ClusterCode", "ProeprtyCode"}
                                                       })

            Return relations
        End Get
    End Property
    Public Overrides ReadOnly Property NumberOfRecordInDesignView() As Integer
        Get
            Return 2
        End Get
    End Property
End Class
End Namespace
