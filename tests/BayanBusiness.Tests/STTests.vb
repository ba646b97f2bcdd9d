Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.EntityFramework
Imports Xunit

''' <summary>
''' Bayan settings through the ST service on the SQLite stand-in.
''' </summary>
Public Class STTests

    ''' <summary>
    ''' A new instance per test gives each test its own database.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestData.NewConnectionString()

    Public Sub New()
        TestData.SeedProperty(ConnStr)
        ' The EmployeeShortName checked in the test comes from this seeding.
        TestData.SeedEmployee(ConnStr, "000002")
    End Sub

    ''' <summary>
    ''' The post payroll calculation log: the changes to fields affecting the calculation made
    ''' after the month's last calculation, dates written in the report's format.
    ''' </summary>
    <Fact>
    Public Sub AuditLogAfterTheCalculationGivesTheChangedPayrollFields()
        ' Builds update entries for employee 000002 on EmployeeAllowances that differ only in
        ' LogID and LogTime.
        Dim Change = Function(LogID As Integer, LogTime As Date) New AuditLog With {.LogID = LogID, .ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002",
                                                                                   .TableName = "EmployeeAllowances", .ActionTypeCode = "U", .LoginName = "admin", .LogTime = LogTime}
        ' 21 Jan 9:00 falls after the last trial date set below (20 Jan 10:00), so this entry
        ' counts as post-calculation.
        Dim Late = Change(2, #1/21/2024 9:00:00 AM#)
        Late.AuditLogDetails.Add(New AuditLogDetail With {.LogID = 2, .FieldID = 1, .FieldOrder = 1, .FieldName = "AllowanceAmount", .FieldOldValue = "100", .FieldNewValue = "200"})
        Late.AuditLogDetails.Add(New AuditLogDetail With {.LogID = 2, .FieldID = 2, .FieldOrder = 2, .FieldName = "StartDate", .FieldOldValue = "2024-01-01", .FieldNewValue = "2024-01-05"})
        ' Notes is registered below as not affecting the calculation, so this detail is left out
        ' even though it is logged late.
        Late.AuditLogDetails.Add(New AuditLogDetail With {.LogID = 2, .FieldID = 3, .FieldOrder = 3, .FieldName = "Notes", .FieldOldValue = "a", .FieldNewValue = "b"})
        ' 19 Jan falls before the cutoff, so its change from 50 to 100 is not listed.
        Dim Early = Change(1, #1/19/2024 9:00:00 AM#)
        Early.AuditLogDetails.Add(New AuditLogDetail With {.LogID = 1, .FieldID = 1, .FieldOrder = 1, .FieldName = "AllowanceAmount", .FieldOldValue = "50", .FieldNewValue = "100"})
        Dim Field = Function(Name As String, Affects As Boolean) New AuditLogField With {.ClusterCode = TestData.Cluster, .TableName = "EmployeeAllowances", .FieldName = Name, .FieldDescription = Name, .AffectsPayrollCalculation = Affects}
        ' The action type and table rows supply the expected names "Update" and "Allowances".
        TestData.Add(ConnStr, New AuditLogActionType With {.ClusterCode = TestData.Cluster, .ActionTypeCode = "U", .ActionTypeName = "Update"},
                     New AuditLogTable With {.ClusterCode = TestData.Cluster, .TableName = "EmployeeAllowances", .TableDescription = "Allowances", .AffectsPayrollCalculation = True, .IsEmployeeTable = True},
                     Field("AllowanceAmount", True), Field("StartDate", True), Field("Notes", False), Early, Late)
        Using Cxt As New BayanEntities(ConnStr)
            ' Single relies on the seeding having made exactly one payroll month. Its
            ' LastTrialDate is the cutoff that separates the Early entry from the Late one.
            Cxt.PayrollMonths.Single().LastTrialDate = #1/20/2024 10:00:00 AM#
            Cxt.SaveChanges()
        End Using

        ' The second-to-last argument is the date format for field values. For example, StartDate
        ' "2024-01-05" comes back as "05/01/2024", while amounts pass through unchanged.
        Dim Lines = New ST(ConnStr).GetAuditLogView(TestData.Cluster, TestData.Prop, Constants.AuditLogModes.PostPayrollCalculation, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, TestData.Month, "dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss")

        ' Assert.Equal compares the sequences in order, so AllowanceAmount must come before
        ' StartDate, matching their FieldOrder.
        Assert.Equal({"AllowanceAmount 100 200", "StartDate 01/01/2024 05/01/2024"}, Lines.Select(Function(L) L.FieldName & " " & L.FieldOldValue & " " & L.FieldNewValue))
        Assert.All(Lines, Sub(L) Assert.Equal({"Rana Saleh", "Update", "Allowances"}, {L.EmployeeShortName, L.ActionTypeName, L.TableDescription}))
    End Sub

End Class
