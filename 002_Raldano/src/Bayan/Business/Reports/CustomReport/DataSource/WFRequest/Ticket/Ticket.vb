Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.Reports.Views.Custom.Workflow.Ticket
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn
Imports Raldano.Bayan.Entities.Extensions.WFRequests

Namespace Bayan.Business.Reports.CustomReport.DataSource.WFRequest.Ticket

    ''' <summary>
    ''' Builds one ticket-report employee row for each employee in the current filter, carrying
    ''' basic HR details plus the ticket entitlement period.
    ''' </summary>
    Public Class Employee
        Inherits Base.Bayan

        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        ''' <summary>
        ''' Loads employees, occupations and grades for the current cluster and property, and lets
        ''' FunctionsModule.GetEmployeeBasicDetails combine them with FilterView into basic detail
        ''' rows.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Dim Employees As IQueryable(Of Entities.Employee) = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim Occupations As IQueryable(Of Occupation) = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim Grades As IQueryable(Of Grade) = ST.GetGrades(ClusterCode, PropertyCode)
            ' ToList materialises the rows, so the admin unit call below and the copy loop both
            ' work on the same in-memory objects.
            Dim EmployeeBasicDetails As List(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.HR.Employee) = FunctionsModule.GetEmployeeBasicDetails(Employees, Occupations, Grades, FilterView).ToList()
            ' Must run before the loop, since each copy reads fields straight from these items;
            ' whatever this call sets on them is only carried over if it runs first.
            Call FunctionsModule.ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, EmployeeBasicDetails)

            Dim TicketEmployees As List(Of Reports.Views.Custom.Workflow.Ticket.Employee) = New List(Of Reports.Views.Custom.Workflow.Ticket.Employee)

            ' Emits exactly one output row per basic detail row, in the same order.
            For Each Employee As Reports.Views.BuiltIn.HR.Employee In EmployeeBasicDetails
                Dim TicketEmployee As New Reports.Views.Custom.Workflow.Ticket.Employee()
                TicketEmployee.ClusterCode = Employee.ClusterCode
                TicketEmployee.PropertyCode = Employee.PropertyCode
                TicketEmployee.EmployeeNumber = Employee.EmployeeNumber
                TicketEmployee.EmployeeFullName = Employee.EmployeeFullName
                TicketEmployee.EmployeeShortName = Employee.EmployeeShortName
                TicketEmployee.EmployeeStandardName = Employee.EmployeeStandardName
                TicketEmployee.EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate
                TicketEmployee.EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate
                TicketEmployee.EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate
                TicketEmployee.Archived = Employee.Archived
                TicketEmployee.CanViewSalaries = Employee.CanViewSalaries
                TicketEmployee.CurrencyCode = Employee.CurrencyCode
                TicketEmployee.CurrencyDecimals = Employee.CurrencyDecimals
                TicketEmployee.CurrencyFormat = Employee.CurrencyFormat
                TicketEmployee.CurrencyName = Employee.CurrencyName
                TicketEmployee.CurrencyNameAlternate = Employee.CurrencyNameAlternate
                TicketEmployee.CurrentBasicSalary = Employee.CurrentBasicSalary
                TicketEmployee.EmployeeStateCode = Employee.EmployeeStateCode
                TicketEmployee.EmployeeStateName = Employee.EmployeeStateName
                TicketEmployee.EmployeeStateNameAlternate = Employee.EmployeeStateNameAlternate
                TicketEmployee.EmployeeTypeCode = Employee.EmployeeTypeCode
                TicketEmployee.EmployeeTypeName = Employee.EmployeeTypeName
                TicketEmployee.EmployeeTypeNameAlternate = Employee.EmployeeTypeNameAlternate
                TicketEmployee.EmployeeUnitCode = Employee.EmployeeUnitCode
                TicketEmployee.EmployeeUnitID = Employee.EmployeeUnitID
                TicketEmployee.EmployeeUnitName = Employee.EmployeeUnitName
                TicketEmployee.EmployeeUnitNameAlternate = Employee.EmployeeUnitNameAlternate
                TicketEmployee.EmployeeUnitRecordOrder = Employee.EmployeeUnitRecordOrder
                TicketEmployee.ParentUnitID = Employee.ParentUnitID
                TicketEmployee.GradeCode = Employee.GradeCode
                TicketEmployee.GradeName = Employee.GradeName
                TicketEmployee.GradeNameAlternate = Employee.GradeNameAlternate
                TicketEmployee.Level1UnitCode = Employee.Level1UnitCode
                TicketEmployee.Level1UnitName = Employee.Level1UnitName
                TicketEmployee.Level1UnitNameAlternate = Employee.Level1UnitNameAlternate
                TicketEmployee.Level1UnitRecordOrder = Employee.Level1UnitRecordOrder
                TicketEmployee.Level2UnitCode = Employee.Level2UnitCode
                TicketEmployee.Level2UnitName = Employee.Level2UnitName
                TicketEmployee.Level2UnitNameAlternate = Employee.Level2UnitNameAlternate
                TicketEmployee.Level2UnitRecordOrder = Employee.Level2UnitRecordOrder
                TicketEmployee.Level3UnitCode = Employee.Level3UnitCode
                TicketEmployee.Level3UnitName = Employee.Level3UnitName
                TicketEmployee.Level3UnitNameAlternate = Employee.Level3UnitNameAlternate
                TicketEmployee.Level3UnitRecordOrder = Employee.Level3UnitRecordOrder
                TicketEmployee.OccupationCode = Employee.OccupationCode
                TicketEmployee.OccupationName = Employee.OccupationName
                TicketEmployee.OccupationNameAlternate = Employee.OccupationNameAlternate
                TicketEmployee.StartBasicSalary = Employee.StartBasicSalary
                TicketEmployee.StartDate = Employee.StartDate
                TicketEmployee.TerminationDate = Employee.TerminationDate
                ' Makes one ST.GetEmployee lookup per employee, so the cost grows with the
                ' employee count. If(..., 0) turns a missing entitlement into 0 before CInt; for
                ' example, Nothing gives 0 and 12 gives 12.
                TicketEmployee.MonthsPerTicketEntitlement = CInt(If(ST.GetEmployee(ClusterCode, PropertyCode, Employee.EmployeeNumber).MonthsPerTicketEntitlement, 0))
                TicketEmployees.Add(TicketEmployee)
            Next

            ' Returned as Object; the value is a List of the ticket Employee view.
            Return TicketEmployees
        End Function

    End Class

    ''' <summary>
    ''' Lists the ticket ledger entries of every employee that passes the report filter, with each
    ''' age group's names resolved.
    ''' </summary>
    Public Class EmployeeTicket
        Inherits Base.Bayan

        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        ''' <summary>
        ''' Ticket rows for the whole property are narrowed to filtered employees by the join that
        ''' follows.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Dim EmployeeTickets As IQueryable(Of Entities.EmployeeTicket) = HR.GetEmployeeTicketsByPropertyCode(ClusterCode, PropertyCode)

            ' Pairs each ticket with FilterView rows on cluster, property and employee number, so
            ' tickets of employees outside the filter never reach the result.
            Dim Result = (From
                          EmployeeTicket In EmployeeTickets
                          Join Filter In FilterView On
                          ' Both key objects must use the same member names and order (Key1, Key2,
                          ' Key3) for the Equals comparison to line up field by field.
                          New With {.Key1 = EmployeeTicket.ClusterCode, .Key2 = EmployeeTicket.PropertyCode, .Key3 = EmployeeTicket.EmployeeNumber} Equals
                          New With {.Key1 = Filter.ClusterCode, .Key2 = Filter.PropertyCode, .Key3 = Filter.EmployeeNumber}
                          Select New Reports.Views.Custom.Workflow.Ticket.EmployeeTicket With {
                              .ClusterCode = EmployeeTicket.ClusterCode,
                              .PropertyCode = EmployeeTicket.PropertyCode,
                              .EmployeeNumber = EmployeeTicket.EmployeeNumber,
                              .AdjustmentFlag = EmployeeTicket.AdjustmentFlag,
                              .AgeGroupCode = EmployeeTicket.AgeGroupCode,
                              .AgeGroupName = If(EmployeeTicket.AgeGroupCode IsNot Nothing, EmployeeTicket.AgeGroup.AgeGroupName, Nothing),
                              .AgeGroupNameAlternate = If(EmployeeTicket.AgeGroupCode IsNot Nothing, EmployeeTicket.AgeGroup.AgeGroupNameAlternate, Nothing),
                              .TicketDate = EmployeeTicket.TicketDate,
                              .TicketDescription = EmployeeTicket.TicketDescription,
                              .TicketCount = EmployeeTicket.TicketCount,
                              .TicketCost = EmployeeTicket.TicketCost,
                              .PayMonth = EmployeeTicket.PayMonth,
                              .Credit = EmployeeTicket.Credit,
                              .Posted = EmployeeTicket.Posted,
                              .AddedBySystem = EmployeeTicket.AddedBySystem
                              }
                          ).ToList

            ' The query has already run through ToList, so the caller receives materialised rows
            ' rather than a deferred query.
            Return Result
        End Function
    End Class

    ''' <summary>
    ''' Turns workflow ticket requests into report rows, expanding their stored details into ticket
    ''' class, sector and passenger counts.
    ''' </summary>
    Public Class TicketRequest
        Inherits Base.WFRequest

        ''' <summary>
        ''' The request ID list goes to the base constructor along with the data context, common
        ''' variables and lexicon.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, RequestIDListParameter As List(Of Long))
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
        End Sub

        Public Overrides Function GetDataSource() As Object
            Dim Result As New List(Of Reports.Views.Custom.Workflow.Ticket.TicketRequest)

            ' Each workflow request produces exactly one report row.
            For Each Request In WFRequestEntities
                ' A fresh TicketsRequest per request keeps values parsed for one request from
                ' carrying over into the next.
                Dim TicketsRequest As New TicketsRequest

                ' FillDetails has to run before any TicketsRequest property is read below, since
                ' those values come from this request's details.
                Call TicketsRequest.FillDetails(Request.RequestDetails)

                Dim TicketRequest As New Raldano.Bayan.Business.Reports.Views.Custom.Workflow.Ticket.TicketRequest
                TicketRequest.ClusterCode = Request.ClusterCode
                TicketRequest.PropertyCode = Request.PropertyCode
                TicketRequest.EmployeeNumber = Request.EmployeeNumber
                ' CInt narrows the ID to Integer, and a value outside the Integer range raises
                ' OverflowException.
                TicketRequest.RequestID = CInt(Request.RequestID)
                TicketRequest.RequestDate = Request.RequestDate

                TicketRequest.Description = TicketsRequest.Description

                ' The class code is copied even when no matching class is found, so a row can
                ' carry a code with empty names.
                TicketRequest.TicketClassCode = TicketsRequest.TicketClass

                ' Skips the lookup for a null or empty code, leaving both name fields at their
                ' default.
                If String.IsNullOrEmpty(TicketsRequest.TicketClass) = False Then

                    ' The lookup uses this data source's ClusterCode and PropertyCode rather than
                    ' the request's own codes.
                    Dim TicketClass As TicketClass = ST.GetTicketClass(ClusterCode, PropertyCode, TicketsRequest.TicketClass)

                    ' A code with no matching class leaves the names unset instead of failing.
                    If TicketClass IsNot Nothing Then
                        TicketRequest.TicketClassName = TicketClass.ClassName
                        TicketRequest.TicketClassNameAlternate = TicketClass.ClassNameAlternate
                    End If

                End If

                ' Sector handling follows the class pattern: the code is always copied, and the
                ' names are filled only when the code is non-empty and a sector is found.
                TicketRequest.TicketSectorCode = TicketsRequest.TicketSector

                If String.IsNullOrEmpty(TicketsRequest.TicketSector) = False Then

                    ' As with classes, the sector is looked up under the data source's cluster and
                    ' property.
                    Dim TicketSector As TicketSector = ST.GetTicketSector(ClusterCode, PropertyCode, TicketsRequest.TicketSector)

                    If TicketSector IsNot Nothing Then
                        TicketRequest.TicketSectorName = TicketSector.SectorName
                        TicketRequest.TicketSectorNameAlternate = TicketSector.SectorNameAlternate
                    End If

                End If

                ' The three passenger counts are copied exactly as FillDetails produced them, with
                ' no totals or checks.
                TicketRequest.ChildTicketCount = TicketsRequest.ChildTickets
                TicketRequest.InfantTicketCount = TicketsRequest.InfantTickets
                TicketRequest.AdultTicketCount = TicketsRequest.AdultTickets

                Result.Add(TicketRequest)

            Next

            ' Rows come back in the order WFRequestEntities enumerates the requests.
            Return Result
        End Function

    End Class

End Namespace
