' Turns workflow status-change requests into report rows. Both classes read the base class's
' WFRequestEntities and use its ST and HR helpers. Each parses RequestDetails through
' StatesChangeRequest.FillDetails before reading any field. StatusChange adds one
' StatusChangeRequest per request, pairing each old and new value from the details with names
' looked up in setup data. VacationEntitlement adds one row per vacation type returned for the new
' grade, with service years worked out from the employee's start dates.
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.StatusChange
Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports.CustomReport.DataSource.WFRequest
Public Class StatusChange
    Inherits Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base.WFRequest
    Public Sub New(ByRef DataContextParameter As Raldano.Daltedex.EntityFramework.DaltedexEntities,
                   ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)

    End Sub
    ''' <summary>
    ''' Builds rows in the order of WFRequestEntities. Each lookup below is guarded: a unit ID of 0,
    ''' a code that is Nothing, or a lookup that returns Nothing leaves the matching name fields
    ''' unset instead of failing. This way a request that changes only some attributes still yields
    ''' a row. Lookups pass the inherited ClusterCode and PropertyCode, while the row's own cluster
    ''' and property codes come from the entity.
    ''' </summary>
    Public Overrides Function GetDataSource() As Object
        Dim Result As New List(Of StatusChangeRequest)
        For Each Entity As Raldano.Daltedex.Entities.WFRequest In WFRequestEntities
            ' Details must be filled from RequestDetails before any old or new field is read;
            ' every value below except the identifying fields comes from this parsed object.
            Dim Details As New Entities.Extensions.WFRequests.StatesChangeRequest
            Details.FillDetails(Entity.RequestDetails)
            Dim StatesChange = New StatusChangeRequest With {
                .ClusterCode = Entity.ClusterCode,
                .PropertyCode = Entity.PropertyCode,
                .EmployeeNumber = Entity.EmployeeNumber,
                .RequestID = Entity.RequestID,
                .Description = Details.Description,
                .MovmentDate = Details.MovmentDate
            }


            ' The stored unit is treated as level 3, its parent becomes level 2 and its
            ' grandparent level 1, each step taken only when the parent ID is set. Example: a unit
            ' whose parent has no parent fills levels 3 and 2 and leaves level 1 unset.
            StatesChange.Level3UnitIDOld = Details.AdminUnitUnitIDOld
            If StatesChange.Level3UnitIDOld <> 0 Then
                Dim Level3OLD = ST.GetAdminUnit(ClusterCode, PropertyCode, StatesChange.Level3UnitIDOld)
                If Level3OLD IsNot Nothing Then
                    StatesChange.Level3UnitNameOld = Level3OLD.UnitName
                    StatesChange.Level3UnitNameAlternateOld = Level3OLD.UnitNameAlternate
                    If Level3OLD.ParentUnitID IsNot Nothing Then
                        StatesChange.Level2UnitIDOld = Level3OLD.ParentUnitID
                        StatesChange.Level2UnitNameOld = Level3OLD.ParentUnit.UnitName
                        StatesChange.Level2UnitNameAlternateOld = Level3OLD.ParentUnit.UnitNameAlternate
                        If Level3OLD.ParentUnit.ParentUnitID IsNot Nothing Then
                            StatesChange.Level1UnitIDOld = Level3OLD.ParentUnit.ParentUnitID
                            StatesChange.Level1UnitNameOld = Level3OLD.ParentUnit.ParentUnit.UnitName
                            StatesChange.Level1UnitNameAlternateOld = Level3OLD.ParentUnit.ParentUnit.UnitNameAlternate
                        End If
                    End If
                End If
            End If

            ' Same three-level walk as above, for the unit after the change.
            StatesChange.Level3UnitIDNew = Details.AdminUnitUnitIDNew
            If StatesChange.Level3UnitIDNew <> 0 Then
                Dim Level3New = ST.GetAdminUnit(ClusterCode, PropertyCode, StatesChange.Level3UnitIDNew)
                If Level3New IsNot Nothing Then
                    StatesChange.Level3UnitNameNew = Level3New.UnitName
                    StatesChange.Level3UnitNameAlternateNew = Level3New.UnitNameAlternate
                    If Level3New.ParentUnitID IsNot Nothing Then
                        StatesChange.Level2UnitIDNew = Level3New.ParentUnitID
                        StatesChange.Level2UnitNameNew = Level3New.ParentUnit.UnitName
                        StatesChange.Level2UnitNameAlternateNew = Level3New.ParentUnit.UnitNameAlternate
                        If Level3New.ParentUnit.ParentUnitID IsNot Nothing Then
                            StatesChange.Level1UnitIDNew = Level3New.ParentUnit.ParentUnitID
                            StatesChange.Level1UnitNameNew = Level3New.ParentUnit.ParentUnit.UnitName
                            StatesChange.Level1UnitNameAlternateNew = Level3New.ParentUnit.ParentUnit.UnitNameAlternate
                        End If
                    End If
                End If
            End If


            ' Occupation, grade, ticket class and ticket sector all follow one pattern: copy the
            ' code, then look up the name and alternate name only when the code is not Nothing.
            StatesChange.OccupationCodeOld = Details.OccupationCodeOld
            If StatesChange.OccupationCodeOld IsNot Nothing Then
                Dim Occupation = ST.GetOccupation(ClusterCode, PropertyCode, StatesChange.OccupationCodeOld)
                If Occupation IsNot Nothing Then
                    StatesChange.OccupationNameOld = Occupation.OccupationName
                    StatesChange.OccupationNameAlternateOld = Occupation.OccupationNameAlternate
                End If
            End If

            StatesChange.OccupatationCodeNew = Details.OccupatationCodeNew
            If StatesChange.OccupatationCodeNew IsNot Nothing Then
                Dim Occupation = ST.GetOccupation(ClusterCode, PropertyCode, StatesChange.OccupatationCodeNew)
                If Occupation IsNot Nothing Then
                    StatesChange.OccupatationNameNew = Occupation.OccupationName
                    StatesChange.OccupatationNameAlternateNew = Occupation.OccupationNameAlternate
                End If
            End If

            StatesChange.GradeCodeOld = Details.GradeCodeOld
            If StatesChange.GradeCodeOld IsNot Nothing Then
                Dim Grade = ST.GetGrade(ClusterCode, PropertyCode, StatesChange.GradeCodeOld)
                If Grade IsNot Nothing Then
                    StatesChange.GradeNameOld = Grade.GradeName
                    StatesChange.GradeNameAlternateOld = Grade.GradeNameAlternate
                End If
            End If

            StatesChange.GradeCodeNew = Details.GradeCodeNew
            If StatesChange.GradeCodeNew IsNot Nothing Then
                Dim Grade = ST.GetGrade(ClusterCode, PropertyCode, StatesChange.GradeCodeNew)
                If Grade IsNot Nothing Then
                    StatesChange.GradeNameNew = Grade.GradeName
                    StatesChange.GradeNameAlternateNew = Grade.GradeNameAlternate
                End If
            End If

            ' Marital status names are stored per gender, so the employee's gender code picks the
            ' F or M variant. A missing status, a missing employee, a missing gender or any code
            ' other than F or M leaves both names unset.
            StatesChange.ContractMaritalStatusCodeOld = Details.MaritalStatesCodeOld
            Dim Sex As String
            If StatesChange.ContractMaritalStatusCodeOld IsNot Nothing Then
                Dim MartialStatus = ST.GetMaritalState(ClusterCode, StatesChange.ContractMaritalStatusCodeOld)
                ' The null-conditional ?. yields Nothing when the employee is not found, and the
                ' check below treats that the same as having no gender.
                Sex = ST.GetEmployee(ClusterCode, PropertyCode, StatesChange.EmployeeNumber)?.GenderCode
                If MartialStatus IsNot Nothing AndAlso Sex IsNot Nothing Then
                    If Sex = "F" Then
                        StatesChange.ContractMaritalStatusNameOld = MartialStatus.MaritalStateNameF
                        StatesChange.ContractMaritalStatusNameAlternateOld = MartialStatus.MaritalStateNameAlternateF
                    ElseIf Sex = "M" Then
                        StatesChange.ContractMaritalStatusNameOld = MartialStatus.MaritalStateNameM
                        StatesChange.ContractMaritalStatusNameAlternateOld = MartialStatus.MaritalStateNameAlternateM
                    End If
                End If
            End If

            StatesChange.ContractMaritalStatusCodeNew = Details.MaritalStatesCodeNew
            If StatesChange.ContractMaritalStatusCodeNew IsNot Nothing Then
                Dim MartialStatus = ST.GetMaritalState(ClusterCode, StatesChange.ContractMaritalStatusCodeNew)
                ' Sex is assigned again here, so the new status does not depend on whether the
                ' old-status branch ran.
                Sex = ST.GetEmployee(ClusterCode, PropertyCode, StatesChange.EmployeeNumber)?.GenderCode
                If MartialStatus IsNot Nothing AndAlso Sex IsNot Nothing Then
                    If Sex = "F" Then
                        StatesChange.ContractMaritalStatusNameNew = MartialStatus.MaritalStateNameF
                        StatesChange.ContractMaritalStatusNameAlternateNew = MartialStatus.MaritalStateNameAlternateF
                    ElseIf Sex = "M" Then
                        StatesChange.ContractMaritalStatusNameNew = MartialStatus.MaritalStateNameM
                        StatesChange.ContractMaritalStatusNameAlternateNew = MartialStatus.MaritalStateNameAlternateM
                    End If
                End If
            End If


            StatesChange.BasicSalaryOld = Details.SalarOld
            StatesChange.SalaryChangeAmount = Details.SalaryChangeAmount

            StatesChange.ServiceChargeTypeOld = Details.SCTypeOld
            ' Blank or whitespace-only values become 0. Anything else goes through CInt, so "15"
            ' gives 15 and a non-numeric string throws InvalidCastException.
            StatesChange.ServiceChargeValueOld = If(String.IsNullOrWhiteSpace(Details.SCValueOld), 0, CInt(Details.SCValueOld))

            StatesChange.ServiceChargeTypeNew = Details.SCTypeNew
            StatesChange.ServiceChargeValueNew = If(String.IsNullOrWhiteSpace(Details.SCValueNew), 0, CInt(Details.SCValueNew))


            StatesChange.TicketClassCodeOld = Details.TicketClassCodeOld
            If StatesChange.TicketClassCodeOld IsNot Nothing Then
                Dim TicketClass = ST.GetTicketClass(ClusterCode, PropertyCode, StatesChange.TicketClassCodeOld)
                If TicketClass IsNot Nothing Then
                    StatesChange.TicketClassNameOld = TicketClass.ClassName
                    StatesChange.TicketClassNameAlternateOld = TicketClass.ClassNameAlternate
                End If
            End If

            StatesChange.TicketClassCodeNew = Details.TicketClassCodeNew
            If StatesChange.TicketClassCodeNew IsNot Nothing Then
                Dim TicketClass = ST.GetTicketClass(ClusterCode, PropertyCode, StatesChange.TicketClassCodeNew)
                If TicketClass IsNot Nothing Then
                    StatesChange.TicketClassNameNew = TicketClass.ClassName
                    StatesChange.TicketClassNameAlternateNew = TicketClass.ClassNameAlternate
                End If
            End If

            StatesChange.TicketSectorCodeOld = Details.TicketSectorCodeOld
            If StatesChange.TicketSectorCodeOld IsNot Nothing Then
                Dim TicketSector = ST.GetTicketSector(ClusterCode, PropertyCode, StatesChange.TicketSectorCodeOld)
                If TicketSector IsNot Nothing Then
                    StatesChange.TicketSectorNameOld = TicketSector.SectorName
                    StatesChange.TicketSectorNameAlternateOld = TicketSector.SectorNameAlternate
                End If
            End If
            StatesChange.TicketSectorCodeNew = Details.TicketSectorCodeNew
            If StatesChange.TicketSectorCodeNew IsNot Nothing Then
                Dim TicketSector = ST.GetTicketSector(ClusterCode, PropertyCode, StatesChange.TicketSectorCodeNew)
                If TicketSector IsNot Nothing Then
                    StatesChange.TicketSectorNameNew = TicketSector.SectorName
                    StatesChange.TicketSectorNameAlternateNew = TicketSector.SectorNameAlternate
                End If
            End If

            StatesChange.EligibleForBonusOld = Details.EligibilityOld
            StatesChange.EligibleForBonusNew = Details.EligibilityNew

            StatesChange.OverTimeEligibilityOld = Details.OverTimeEligibilityOld
            StatesChange.OverTimeEligibilityNew = Details.OverTimeEligibilityNew

            ' Takes the most recent StartDate among the employee's movement increases. When there
            ' are none, FirstOrDefault returns the default of the date type. The employee number
            ' here comes from the parsed details, not from the entity.
            StatesChange.LastIncreaseDate = HR.GetEmployeeMovementIncreases(ClusterCode, PropertyCode, Details.EmployeeNumber).OrderByDescending(Function(x) x.StartDate).Select(Function(x) x.StartDate).FirstOrDefault
            Result.Add(StatesChange)
        Next
        Return Result
    End Function
End Class


''' <summary>
''' Lists the vacation entitlements returned for each request's new grade, one row per vacation
''' type, tagged with the request's cluster, property and ID.
''' </summary>
Public Class VacationEntitlement
    Inherits Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base.WFRequest
    Public Sub New(ByRef DataContextParameter As Raldano.Daltedex.EntityFramework.DaltedexEntities,
             ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)

    End Sub
    Public Overrides Function GetDataSource() As Object
        Dim Result As New List(Of Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.StatusChange.VacationEntitlement)
        For Each Entity As Raldano.Daltedex.Entities.WFRequest In WFRequestEntities
            Dim Details As New Entities.Extensions.WFRequests.StatesChangeRequest
            Details.FillDetails(Entity.RequestDetails)
            ' Entitlements are queried with the new grade code from the details and the details'
            ' employee number. A request with no entitlements adds no rows.
            Dim NewGradeVacations = HR.GetEmployeeVacationsEntitlmentViewForStatusChange(Entity.ClusterCode, Entity.PropertyCode, Details.EmployeeNumber, Details.GradeCodeNew)

            For Each Vaction In NewGradeVacations
                Dim Vacations = New Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.StatusChange.VacationEntitlement With {
                    .ClusterCode = Entity.ClusterCode,
                    .PropertyCode = Entity.PropertyCode,
                    .RequestID = Entity.RequestID
                }
                Vacations.VacationTypeCode = Vaction.VacationTypeCode
                Vacations.VacationTypeName = Vaction.VacationTypeName
                Vacations.VacationTypeNameAlternate = Vaction.VacationTypeNameAlternate
                Vacations.EntitlementDays = Vaction.EntitlementDays

                ' The employee and HR setup are fetched again for every vacation row. If the
                ' employee is not found, ServiceYears is left unset but the row is still added.
                Dim Employee = ST.GetEmployee(Entity.ClusterCode, Entity.PropertyCode, Entity.EmployeeNumber)
                If Employee IsNot Nothing Then
                    ' The HR setup flag decides whether service counts from the corporate start
                    ' date or from the plain start date.
                    Dim ServiceyearsByCorpStartDate = ST.GetHRSetupView(ClusterCode, PropertyCode).ServiceYearsByCorporateStartDate
                    If ServiceyearsByCorpStartDate Then
                        ' The end point is two days before today, computed by subtracting 2 from
                        ' the OLE Automation date. Service years are whole days divided by 365,
                        ' ignoring leap days: 730 days gives 2.0, and 547 days gives about 1.4986.
                        Dim toDate As Date = Date.FromOADate(Today.Date.ToOADate - 2)
                        ' The two-argument If falls back to StartDate when CorporateStartDate is
                        ' Nothing.
                        Dim Corpstartdate = If(Employee.CorporateStartDate, Employee.StartDate)
                        Vacations.ServiceYears = CDec(DateDiff(DateInterval.Day, Corpstartdate, toDate)) / 365
                    Else
                        Dim toDate As Date = Date.FromOADate(Today.Date.ToOADate - 2)
                        Vacations.ServiceYears = CDec(DateDiff(DateInterval.Day, Employee.StartDate, toDate)) / 365
                    End If
                End If
                Result.Add(Vacations)
            Next
        Next
        Return Result
    End Function
End Class


End Namespace
