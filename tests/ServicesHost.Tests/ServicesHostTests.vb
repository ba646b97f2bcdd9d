Imports System.ServiceModel
Imports Xunit
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Daltedex.EntityFramework
Imports B = Raldano.Bayan.Entities
Imports D = Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile

''' <summary>
''' Operations of each line called over HTTP through a WCF channel on the contract, one after
''' another on the same services, as a client calls them.
''' </summary>
Public Class ServicesHostTests
    Implements IClassFixture(Of ServicesFixture)

    ''' <summary>
    ''' xUnit builds the fixture once for the whole class, so every test shares the same hosts and
    ''' database files. That is why tests seed different clusters or employees.
    ''' </summary>
    Private ReadOnly _services As ServicesFixture

    Public Sub New(Services As ServicesFixture)
        _services = Services
    End Sub

    <Fact>
    Public Sub Bayan_ST_answers_GetProperty_from_its_database()
        ' The property is written straight to the database file and then read through the service,
        ' which shows the host uses the fixture's Bayan connection string.
        Using Context As New BayanEntities(_services.BayanConnStr)
            Context.Properties.Add(New B.Property With {.ClusterCode = "C1", .PropertyCode = "P1", .PropertyName = "Head office"})
            Context.SaveChanges()
        End Using

        ' Channel builds a new factory on each call, over BasicHttpBinding at BaseAddress plus the
        ' path.
        Dim Found = _services.Channel(Of Raldano.Bayan.Interfaces.ST.IST)("Bayan/ST").GetProperty("C1", "P1")

        Assert.Equal("Head office", Found.PropertyName)
    End Sub

    <Fact>
    Public Sub Daltedex_ST_answers_GetUser_with_the_user_and_not_its_unloaded_navigations()
        SeedDaltedex(New D.User With {.ClusterCode = "C1", .UserID = 1, .UserName = "admin", .LoginName = "admin", .DefaultPropertyCode = "P1"},
                     New D.UserProperty With {.ClusterCode = "C1", .UserID = 1, .PropertyCode = "P1"})

        Dim Found = _services.Channel(Of Raldano.Daltedex.Interfaces.ST.IST)("Daltedex/ST").GetUser("C1", 1)

        Assert.Equal("admin", Found.UserName)
        ' A UserProperty row for user 1 was stored, yet the collection arrives empty, so only the
        ' user's own fields crossed the wire.
        Assert.Empty(Found.UserProperties)
    End Sub

    <Fact>
    Public Sub Daltedex_HR_refusal_reaches_the_client_and_leaves_nothing_to_the_next_call()
        SeedDaltedex(New D.Employee With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "000001", .EmployeeStateCode = "C", .GenderCode = "M",
                                          .CurrencyCode = "USD", .StartDate = #1/1/2020#, .BirthDate = #1/1/1990#, .CurrentBasicSalary = 1000D})
        ' Row builds dependants of employee 000001 that differ only in the name.
        Dim Row = Function(Name As String) New DependantMainDetails With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "000001",
                                                                          .DependantTypeCode = "C", .DependantName = Name, .BirthDate = #5/5/2015#}
        Dim HR = _services.Channel(Of Raldano.Daltedex.Interfaces.HR.IHR)("Daltedex/HR")

        ' The second row has no name. The service's RequiredFieldException reaches the client as
        ' FaultException(Of ExceptionDetail), carrying the exception's type name and message.
        Dim Refusal = Assert.Throws(Of FaultException(Of ExceptionDetail))(
            Sub() HR.UpdateEmployeeDependantsMainDetails("C1", "P1", "000001", New List(Of DependantMainDetails) From {Row("Refused"), Row(Nothing)}, "P1", "000001"))
        Assert.Equal(GetType(RequiredFieldException).FullName, Refusal.Detail.Type)
        Assert.Equal(New RequiredFieldException("DependantName").Message, Refusal.Message)
        ' The same channel is used again after the fault, to show it still works and that nothing
        ' from the refused call is saved with this one.
        HR.UpdateEmployeeDependantsMainDetails("C1", "P1", "000001", New List(Of DependantMainDetails) From {Row("Kept")}, "P1", "000001")

        Using Context As New DaltedexEntities(_services.DaltedexConnStr)
            ' Only "Kept" may be stored; the valid row "Refused", sent with the refused one, must
            ' not be.
            Assert.Equal({"Kept"}, Context.Set(Of D.EmployeeDependant)().Where(Function(R) R.EmployeeNumber = "000001").Select(Function(R) R.DependantName).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Bayan_HR_stores_a_movement_the_client_sent_with_its_details()
        Using Context As New BayanEntities(_services.BayanConnStr)
            ' Cluster C2 and property P2 keep these rows apart from the C1/P1 property the first
            ' test stores in the same shared database.
            Context.Properties.Add(New B.Property With {.ClusterCode = "C2", .PropertyCode = "P2", .PropertyName = "Branch"})
            Context.Set(Of B.PayrollMonth)().Add(New B.PayrollMonth With {.ClusterCode = "C2", .PropertyCode = "P2", .PayMonth = "01/2024", .FirstDate = #1/1/2024#, .LastDate = #1/31/2024#,
                                                                          .StartDate = #1/1/2024#, .EndDate = #1/31/2024#, .MonthCalendarDays = 31, .MonthPayrollDays = 30})
            Context.Set(Of B.Employee)().Add(New B.Employee With {.ClusterCode = "C2", .PropertyCode = "P2", .EmployeeNumber = "000002", .EmployeeTypeCode = "E", .EmployeeStateCode = "C",
                                                                  .UnitID = 1, .StartDate = #1/1/2024#, .CorporateStartDate = #1/1/2024#, .BirthDate = #3/3/1985#, .CurrencyCode = "USD"})
            Context.SaveChanges()
        End Using
        Dim Movement As New B.EmployeeMovement With {.ClusterCode = "C2", .PropertyCode = "P2", .EmployeeNumber = "000002", .MovementID = 1, .MovementDate = #1/15/2024#}
        ' The detail travels inside the movement's collection. Single fails on two rows, so the
        ' assertion also shows the detail was stored only once.
        Movement.EmployeeMovementDetails.Add(New B.EmployeeMovementDetail With {.ClusterCode = "C2", .MovementID = 1, .MovementTypeID = 99})

        ' The service adds each of the movement's details to its collection again.
        _services.Channel(Of Raldano.Bayan.Interfaces.HR.IHR)("Bayan/HR").InsertEmployeeMovement(Movement, 1)

        Using Context As New BayanEntities(_services.BayanConnStr)
            Assert.Equal(99, Context.Set(Of B.EmployeeMovementDetail)().Single(Function(R) R.ClusterCode = "C2").MovementTypeID)
        End Using
    End Sub

    <Fact>
    Public Sub Daltedex_HR_deletes_a_document_the_client_read_and_sent_back()
        SeedDaltedex(New D.Employee With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "000003", .EmployeeStateCode = "C", .GenderCode = "M",
                                          .CurrencyCode = "USD", .StartDate = #1/1/2020#, .BirthDate = #1/1/1990#, .CurrentBasicSalary = 1000D},
                     New D.EmployeeDependant With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "000003", .DependantNumber = 1, .DependantTypeCode = "C",
                                                   .DependantName = "Child", .BirthDate = #5/5/2015#},
                     New D.EmployeeDependantOfficialDocument With {.ClusterCode = "C1", .PropertyCode = "P1", .EmployeeNumber = "000003", .DependantNumber = 1,
                                                                   .DocumentTypeCode = 1, .DocumentNumber = "X1"})
        Dim HR = _services.Channel(Of Raldano.Daltedex.Interfaces.HR.IHR)("Daltedex/HR")
        ' The document is read through the service, so Delete gets the copy the client received
        ' and sent back, not an entity of the service's context.
        Dim Document = HR.GetEmployeeDependantOfficialDocuments("C1", "P1", "000003", 1).Single()

        HR.DeleteEmployeeDependantOfficialDocument(Document, True)

        Using Context As New DaltedexEntities(_services.DaltedexConnStr)
            Assert.False(Context.Set(Of D.EmployeeDependantOfficialDocument)().Any(Function(R) R.EmployeeNumber = "000003"))
        End Using
    End Sub

    ''' <summary>
    ''' Stores the rows in the Daltedex database, with its property P1 of cluster C1 the first time.
    ''' </summary>
    Private Sub SeedDaltedex(ParamArray Rows As Object())
        Using Context As New DaltedexEntities(_services.DaltedexConnStr)
            ' The property is added only when the table is empty, because later calls in the
            ' shared database would otherwise store the same key again.
            If Not Context.Set(Of D.Property)().Any() Then Context.Set(Of D.Property)().Add(New D.Property With {.ClusterCode = "C1", .PropertyCode = "P1", .PropertyName = "Main"})
            For Each Row In Rows
                ' Set(Type) chooses the entity set from each row's runtime type, so one call can
                ' seed rows of different entity kinds.
                Context.Set(Row.GetType()).Add(Row)
            Next
            Context.SaveChanges()
        End Using
    End Sub

    ''' <summary>
    ''' Members of the Bayan IST contract that WCF takes as its operations, so clients can call them.
    ''' </summary>
    <Theory>
    <InlineData("DeleteSocialSecurityShareType")>
    <InlineData("DeleteSocialSecurityShareRule")>
    <InlineData("GetNewIncomeTaxSpecialExemptionID")>
    <InlineData("GetWorkFlowRequestSetups")>
    <InlineData("GetWFRequestTypeRulesView", "GetNewWFRequestTypeRuleNumber", "InsertWFRequestTypeRule", "UpdateWFRequestTypeRule", "DeleteWFRequestTypeRule")>
    <InlineData("GetNotificationMethods")>
    <InlineData("GetCalculatedAmount")>
    Public Sub Bayan_ST_contract_offers_the_operation(ParamArray Names As String())
        ' GetContract builds the description by reflection over the interface, with no service
        ' running; Find gives Nothing for a member that isn't an operation.
        Dim Operations = System.ServiceModel.Description.ContractDescription.GetContract(GetType(Raldano.Bayan.Interfaces.ST.IST)).Operations

        ' Assert.All checks each name, so one data row can cover a group of related operations.
        Assert.All(Names, Sub(Name) Assert.NotNull(Operations.Find(Name)))
    End Sub

End Class
