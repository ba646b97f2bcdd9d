Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Xunit

''' <summary>
''' Bayan HR through the HR service on the SQLite stand-in.
''' </summary>
Public Class HRTests

    Private ReadOnly ConnStr As String = TestData.NewConnectionString()

    Public Sub New()
        TestData.SeedProperty(ConnStr)
    End Sub

    Private Shared Function NewMainDetails(Number As String) As MainDetails
        Return New MainDetails With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = Number,
                                     .EmployeeName1 = "Sami", .EmployeeName4 = "Haddad", .StartDate = #1/1/2024#, .CorporateStartDate = #1/1/2024#,
                                     .BirthDate = #5/5/1990#, .StartBasicSalary = 1000D, .CurrentBasicSalary = 1000D,
                                     .EmployeeTypeCode = "E", .CurrencyCode = "USD", .GenderCode = "M", .MaritalStateCode = "S", .ReligionCode = "R",
                                     .UnitID = 1, .OccupationCode = "OC", .GradeCode = "G1",
                                     .AttendanceDetails = New AttendanceDetails With {.DefaultShiftCode = "S1"}}
    End Function

    <Fact>
    Public Sub NewEmployeeWithARaiseAlreadyAppliedIsRefused()
        Dim View As MainDetails = NewMainDetails("000001")
        View.CurrentBasicSalary = 1200D
        Dim Service As New HR(ConnStr)
        Assert.Throws(Of CurrenctBasicSalaryMustBeEqualToStartBasicSalaryException)(Sub() Service.InsertEmployeeMainDetails(View, 1))
    End Sub

    <Fact(Skip:="Setup not complete: the insert's validation still asks for the property's default exchange rate and further setup rows.")>
    Public Sub InsertedEmployeeIsUpdatedAndReadBackThroughTheProfileView()
        Call New HR(ConnStr).InsertEmployeeMainDetails(NewMainDetails("000001"), 1)

        Dim Editor As New HR(ConnStr)
        Dim Edited As MainDetails = Editor.GetEmployeeMainDetailsView(TestData.Cluster, TestData.Prop, "000001")
        Edited.EmployeeName4 = "Khoury"
        Editor.UpdateEmployeeMainDetails(Edited, 1)

        Dim Stored As MainDetails = New HR(ConnStr).GetEmployeeMainDetailsView(TestData.Cluster, TestData.Prop, "000001")
        Assert.Equal("Khoury", Stored.EmployeeName4)
        Assert.Equal(1000D, Stored.CurrentBasicSalary)
    End Sub

End Class
