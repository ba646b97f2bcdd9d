Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Daltedex.EntityFramework
Imports Xunit
Imports HRService = Raldano.Daltedex.Business.HR.HR

Public Class HRTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a new connection string and
    ''' the seeding of the constructor.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestData.NewConnectionString()

    Public Sub New()
        TestData.SeedPropertyAndEmployee(ConnStr)
    End Sub

    ''' <summary>
    ''' Reads through a context of its own, so the test sees what the service saved, ordered by
    ''' dependant number for array comparison.
    ''' </summary>
    Private Function StoredDependants() As List(Of EmployeeDependant)
        Using Cxt As New DaltedexEntities(ConnStr)
            Return Cxt.Set(Of EmployeeDependant)().Where(Function(D) D.EmployeeNumber = TestData.EmployeeNumber).OrderBy(Function(D) D.DependantNumber).ToList()
        End Using
    End Function

    ''' <summary>
    ''' Builds one edited row; number 0 marks a row the service has to number itself, and the number
    ''' goes in the field DependatNumber.
    ''' </summary>
    Private Shared Function Row(Number As Integer, Name As String) As DependantMainDetails
        Return New DependantMainDetails With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.PropertyCode, .EmployeeNumber = TestData.EmployeeNumber,
                                              .DependatNumber = Number, .DependantTypeCode = "C", .DependantName = Name, .BirthDate = #5/5/2015#}
    End Function

    <Fact>
    Public Sub UpdateEmployeeDependantsMainDetails_removes_keeps_and_adds_with_the_next_numbers()
        Using Cxt As New DaltedexEntities(ConnStr)
            For Each Number In {1, 2, 3}
                Cxt.Set(Of EmployeeDependant)().Add(New EmployeeDependant With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.PropertyCode, .EmployeeNumber = TestData.EmployeeNumber,
                                                                                 .DependantNumber = Number, .DependantTypeCode = "C", .DependantName = "Child " & Number, .BirthDate = #5/5/2015#})
            Next
            Cxt.SaveChanges()
        End Using

        ' 2 is left out (removed), 1 and 3 are kept (3 renamed), and two new rows come without numbers.
        Dim Edited As New List(Of DependantMainDetails) From {Row(1, "Child 1"), Row(3, "Third"), Row(0, "New A"), Row(0, "New B")}
        Dim Service As New HRService(ConnStr)
        ' The caller's property and employee are passed again as the last two arguments.
        Service.UpdateEmployeeDependantsMainDetails(TestData.Cluster, TestData.PropertyCode, TestData.EmployeeNumber, Edited, TestData.PropertyCode, TestData.EmployeeNumber)

        Dim Stored = StoredDependants()
        ' Removing 2 leaves 3 as the highest kept number, so the two new rows take 4 and 5 in list
        ' order.
        Assert.Equal({1, 3, 4, 5}, Stored.Select(Function(D) D.DependantNumber).ToArray())
        ' Dependant 3 takes its new name Third, and the new rows keep their list order.
        Assert.Equal({"Child 1", "Third", "New A", "New B"}, Stored.Select(Function(D) D.DependantName).ToArray())
    End Sub

    <Fact>
    Public Sub UpdateEmployeeDependantsMainDetails_rejects_a_dependant_without_a_name_and_saves_nothing()
        Dim Service As New HRService(ConnStr)
        ' The second row has no name, so the whole call must fail.
        Assert.Throws(Of Raldano.Daltedex.Entities.Extensions.RequiredFieldException)(
            Sub() Service.UpdateEmployeeDependantsMainDetails(TestData.Cluster, TestData.PropertyCode, TestData.EmployeeNumber,
                                                             New List(Of DependantMainDetails) From {Row(0, "Named"), Row(0, Nothing)}, TestData.PropertyCode, TestData.EmployeeNumber))
        ' Even the named first row is absent, so the update saves all of the list or none of it.
        Assert.Empty(StoredDependants())
    End Sub

    <Fact>
    Public Sub The_store_refuses_an_empty_column_the_model_requires()
        Using Cxt As New DaltedexEntities(ConnStr)
            ' A raw SQL update setting ContractEndDate to NULL must fail in the store itself,
            ' without passing through the entity model.
            Assert.ThrowsAny(Of Exception)(Function() Cxt.Database.ExecuteSqlCommand("UPDATE [PayrollMonths] SET [ContractEndDate] = NULL"))
            ' The seeded payroll month is still readable after the refused command.
            Assert.NotNull(Cxt.Set(Of PayrollMonth)().Single())
        End Using
    End Sub

    <Fact>
    Public Sub UpdateEmployeeDependantsMainDetails_is_refused_while_HR_is_blocked()
        Using Cxt As New DaltedexEntities(ConnStr)
            ' HRBlocked is set on the property before the service is created.
            Cxt.Set(Of [Property])().Single().HRBlocked = True
            Cxt.SaveChanges()
        End Using
        Dim Service As New HRService(ConnStr)
        ' The block refuses the call even for a single new dependant.
        Assert.Throws(Of Raldano.Daltedex.Entities.Extensions.HumanResourcesIsBlockedException)(
            Sub() Service.UpdateEmployeeDependantsMainDetails(TestData.Cluster, TestData.PropertyCode, TestData.EmployeeNumber,
                                                             New List(Of DependantMainDetails) From {Row(0, "New")}, TestData.PropertyCode, TestData.EmployeeNumber))
    End Sub

End Class
