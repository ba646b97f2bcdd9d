Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Xunit
Imports HRService = Raldano.Daltedex.Business.HR.HR

''' <summary>
''' The notifications and request events through the Daltedex HR service: posting a workflow
''' request approves it, records its event and notifies the employees it concerns (ST's
''' PopulateWFRequestEventAndEmployeeNotifications). Employee 000002 asks on behalf of 000001.
''' </summary>
Public Class NotificationsTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so this field and the constructor's
    ''' seeding run once per test.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestData.NewConnectionString()
    Private Const C As String = TestData.Cluster, P As String = TestData.PropertyCode, E As String = TestData.EmployeeNumber

    Public Sub New()
        TestData.SeedPropertyAndEmployee(ConnStr)
        ' Adds the requester 000002 and one pending request (ID 1, state P) that 000002 raised for
        ' employee E. The state change is also attributed to 000002.
        TestData.Add(ConnStr, New Employee With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .EmployeeStateCode = "C", .GenderCode = "F",
                                                 .CurrencyCode = "USD", .StartDate = #1/1/2020#, .BirthDate = #1/1/1985#},
                     New WFRequest With {.ClusterCode = C, .PropertyCode = P, .RequestID = 1, .RequestTypeID = 3, .RequestDate = #1/5/2024#, .RequestStateCode = "P",
                                         .RequestedByNumber = "000002", .EmployeeNumber = E, .StateChangedByPropertyCode = P, .StateChangedByEmployeeNumber = "000002"})
    End Sub

    <Fact>
    Public Sub PostWFRequest_approves_the_request_records_its_event_and_notifies_requester_and_employee()
        ' Posting with the final True moves request 1 from P to A. The assertions below read the
        ' stored rows back after the call.
        Call New HRService(ConnStr).PostWFRequest(C, P, 1, P, "000002", True)
        Assert.Equal("A", TestData.Stored(Of WFRequest)(ConnStr).Single().RequestStateCode)
        ' No earlier event exists in the cluster, so the new event gets ID 1. It records the P to
        ' A transition made by 000002.
        Dim TheEvent = TestData.Stored(Of WFRequestEvent)(ConnStr).Single()
        Assert.Equal(1, TheEvent.EventID)
        Assert.Equal("P", TheEvent.FromStateCode)
        Assert.Equal("A", TheEvent.ToStateCode)
        Assert.Equal("000002", TheEvent.FromEmployeeNumber)
        ' Ordered by ID, the requester 000002 comes first with notification 1 and employee E
        ' second with 2. Both point to request 1.
        Dim Notified = TestData.Stored(Of WFEmployeeNotification)(ConnStr).OrderBy(Function(N) N.NotificationID).ToList()
        Assert.Equal({"000002", E}, Notified.Select(Function(N) N.EmployeeNumber).ToArray())
        Assert.Equal({1, 2}, Notified.Select(Function(N) N.NotificationID).ToArray())
        Assert.All(Notified, Sub(N) Assert.Equal(1L, N.RequestID))
    End Sub

    <Fact>
    Public Sub PostWFRequest_of_an_employee_for_himself_notifies_him_once_after_the_highest_numbers_of_the_cluster()
        ' Makes E his own requester and stores an unrelated event 5 and notification 7. The new
        ' numbers must therefore continue from the cluster's highest: event 6 and notification 8.
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Cxt.Set(Of WFRequest)().Single().RequestedByNumber = E
            Cxt.Set(Of WFRequestEvent)().Add(New WFRequestEvent With {.ClusterCode = C, .EventID = 5, .PropertyCode = P, .RequestID = 9, .EventDate = #1/2/2024#})
            Cxt.Set(Of WFEmployeeNotification)().Add(New WFEmployeeNotification With {.ClusterCode = C, .NotificationID = 7, .PropertyCode = P, .EmployeeNumber = "000002", .EventID = 5, .StartDate = #1/2/2024#})
            Cxt.SaveChanges()
        End Using
        ' Posted by E himself. Requester and employee are the same person, so only one
        ' notification is expected.
        Call New HRService(ConnStr).PostWFRequest(C, P, 1, P, E, True)
        Dim Added = TestData.Stored(Of WFEmployeeNotification)(ConnStr).Single(Function(N) N.NotificationID > 7)
        Assert.Equal(8, Added.NotificationID)
        Assert.Equal(E, Added.EmployeeNumber)
        Assert.Equal(6, Added.EventID)
        ' Two rows in all: the seeded notification 7 and the new notification 8.
        Assert.Equal(2, TestData.Stored(Of WFEmployeeNotification)(ConnStr).Count)
    End Sub

    <Fact>
    Public Sub PostNewHireRequest_makes_the_employee_current_and_posts_the_request_in_one_save()
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' State N marks E as a new hire, and PostNewHireRequest is expected to turn that state
            ' into C.
            Cxt.Set(Of Employee)().Single(Function(X) X.EmployeeNumber = E).EmployeeStateCode = "N"
            Cxt.SaveChanges()
        End Using
        ' One call must leave the employee at C and the request at A, with its two notifications,
        ' as asserted below.
        Call New HRService(ConnStr).PostNewHireRequest(C, P, 1, P, "000002")
        Assert.Equal("C", TestData.Stored(Of Employee)(ConnStr).Single(Function(X) X.EmployeeNumber = E).EmployeeStateCode)
        Assert.Equal("A", TestData.Stored(Of WFRequest)(ConnStr).Single().RequestStateCode)
        Assert.Equal(2, TestData.Stored(Of WFEmployeeNotification)(ConnStr).Count)
    End Sub

    <Fact>
    Public Sub PostNewHireRequest_refuses_a_request_whose_employee_does_not_exist_and_records_nothing()
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' Points the request at 000099, an employee that is never seeded.
            Cxt.Set(Of WFRequest)().Single().EmployeeNumber = "000099"
            Cxt.SaveChanges()
        End Using
        ' The refusal must leave no partial change: the request stays at P and no event row is
        ' stored.
        Assert.Throws(Of EmployeeNotExistsException)(Sub() Call New HRService(ConnStr).PostNewHireRequest(C, P, 1, P, "000002"))
        Assert.Equal("P", TestData.Stored(Of WFRequest)(ConnStr).Single().RequestStateCode)
        Assert.Empty(TestData.Stored(Of WFRequestEvent)(ConnStr))
    End Sub

    <Fact>
    Public Sub GetPossibleAgeEvents_lists_only_the_employees_of_the_rule_gender_turning_its_age()
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' E and 000002 both turn 30 in ten days, while 000003 below turns 31 on the same day.
            Cxt.Set(Of Employee)().Single(Function(X) X.EmployeeNumber = E).BirthDate = Today.AddDays(10).AddYears(-30)
            Cxt.Set(Of Employee)().Single(Function(X) X.EmployeeNumber = "000002").BirthDate = Today.AddDays(10).AddYears(-30)
            Cxt.SaveChanges()
        End Using
        ' The rule for category 1 looks 30 days ahead for male employees reaching age 30.
        ' EventType 1 ties the rule to that category.
        TestData.Add(ConnStr, New Employee With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000003", .EmployeeStateCode = "C", .GenderCode = "M",
                                                 .CurrencyCode = "USD", .StartDate = #1/1/2020#, .BirthDate = Today.AddDays(10).AddYears(-31)},
                     New EventType With {.ClusterCode = C, .PropertyCode = P, .EventTypeID = 1, .EventCategoryID = 1},
                     New EventRule With {.ClusterCode = C, .PropertyCode = P, .EventCategoryID = 1, .RuleID = 1, .RuleNumber = 1, .EventDays = 30, .Age = 30, .GenderCode = "M"})
        ' 000002 is female and 000003 has the wrong age, so E is expected to be the only employee
        ' listed.
        Assert.Equal(E, New HRService(ConnStr).GetPossibleAgeEvents(C, P).Single().EmployeeNumber)
    End Sub

End Class
