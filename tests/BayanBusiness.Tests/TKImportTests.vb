Imports System.IO
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.Timekeeping
Imports Raldano.Bayan.EntityFramework
Imports Xunit

''' <summary>
''' The attendance import through the TK service: location 1 of the property has device 1, whose
''' interface reads a comma-delimited file "TKNumber,yyyy-MM-dd HH:mm,I|O,Device"; employees
''' 000001 and 000002 have TK numbers T1 and T2.
''' </summary>
Public Class TKImportTests

    Private ReadOnly ConnStr As String = TestData.NewConnectionString()
    Private ReadOnly FilePath As String = Path.GetTempFileName()

    Public Sub New()
        TestData.SeedProperty(ConnStr)
        TestData.SeedEmployee(ConnStr, "000001")
        TestData.SeedEmployee(ConnStr, "000002")
        Using Cxt As New BayanEntities(ConnStr)
            For Each E In Cxt.Set(Of Employee)()
                E.TKNumber = "T" & E.EmployeeNumber.Substring(5)
            Next
            Cxt.SaveChanges()
        End Using
        TestData.Add(ConnStr, New ScouterSetup With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .DoubleSwipeInterval = 5, .TKMaximumHours = 16},
                     New TKLocation With {.ClusterCode = TestData.Cluster, .LocationID = 1, .LocationName = "Main"},
                     New TKLocationProperty With {.ClusterCode = TestData.Cluster, .LocationID = 1, .PropertyCode = TestData.Prop},
                     New TKInterface With {.ClusterCode = TestData.Cluster, .InterfaceID = 1, .InterfaceName = "File", .ImportDelimiter = ",", .InRecordCode = "I", .OutRecordCode = "O", .FilePath = FilePath},
                     New TKDevice With {.ClusterCode = TestData.Cluster, .DeviceNumber = 1, .DeviceName = "Gate", .LocationID = 1, .Active = True, .ForTK = True, .TKInterfaceID = 1},
                     New TKInterfaceDetail With {.ClusterCode = TestData.Cluster, .InterfaceID = 1, .FieldPosition = 1, .FieldValue = "TKNumber"},
                     New TKInterfaceDetail With {.ClusterCode = TestData.Cluster, .InterfaceID = 1, .FieldPosition = 2, .FieldValue = "Date", .FieldFormat = "yyyy-MM-dd HH:mm"},
                     New TKInterfaceDetail With {.ClusterCode = TestData.Cluster, .InterfaceID = 1, .FieldPosition = 3, .FieldValue = "RecordType"},
                     New TKInterfaceDetail With {.ClusterCode = TestData.Cluster, .InterfaceID = 1, .FieldPosition = 4, .FieldValue = "Device"})
    End Sub

    Private Function Import(ParamArray Lines As String()) As List(Of TKSummary)
        File.WriteAllLines(FilePath, Lines)
        Dim Summary As New List(Of TKSummary)
        Call New TK(ConnStr).ImportAttendanceData(TestData.Cluster, 1, Summary)
        Return Summary
    End Function

    Private Function StoredRecords() As String()
        Using Cxt As New BayanEntities(ConnStr)
            Return Cxt.Set(Of TKRecord)().OrderBy(Function(R) R.EmployeeNumber).ThenBy(Function(R) R.StartDate).ToList().
                Select(Function(R) String.Format("{0} {1} {2:dd/MM HH:mm}-{3:HH:mm} {4}", R.EmployeeNumber, R.TransTypeCode, R.StartDate, R.EndDate, R.Closed)).ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Each out closes the in before it; a TK number of no employee is refused in the summary; an
    ''' unknown location imports nothing.
    ''' </summary>
    <Fact>
    Public Sub FileOfInsAndOutsGivesClosedRecords()
        Dim Summary = Import("T1,2024-03-04 08:00,I,1", "T1,2024-03-04 17:00,O,1", "T2,2024-03-04 08:30,I,1", "T2,2024-03-04 16:30,O,1",
                             "T1,2024-03-05 08:05,I,1", "T1,2024-03-05 17:10,O,1", "T2,2024-03-05 08:20,I,1", "T2,2024-03-05 16:45,O,1",
                             "T9,2024-03-05 09:00,I,1")

        Assert.Equal({"000001 A 04/03 08:00-17:00 True", "000001 A 05/03 08:05-17:10 True", "000002 A 04/03 08:30-16:30 True", "000002 A 05/03 08:20-16:45 True"}, StoredRecords())
        Assert.Equal("T9,2024-03-05 09:00,I,1", Assert.Single(Summary, Function(S) S.Status = "Invalid").TKRecordString)
        Assert.Empty(New TK(ConnStr).ImportAttendanceData(TestData.Cluster, 2, New List(Of TKSummary)))
    End Sub

    ''' <summary>
    ''' A record left open by one file (with its device number) is read back and closed by the next.
    ''' </summary>
    <Fact>
    Public Sub NextFileClosesTheRecordThePreviousLeftOpen()
        Import("T1,2024-03-06 08:00,I,1")
        Import("T1,2024-03-06 17:00,O,1", "T2,2024-03-06 08:30,I,1", "T2,2024-03-06 16:30,O,1")

        Assert.Equal({"000001 A 06/03 08:00-17:00 True", "000002 A 06/03 08:30-16:30 True"}, StoredRecords())
    End Sub

    ''' <summary>
    ''' A leave key (SL: out LO, back LI) closes the employee's attendance and opens his leave; the
    ''' key back closes the leave and opens his attendance again.
    ''' </summary>
    <Fact>
    Public Sub LeaveKeysCloseTheAttendanceAndOpenItAgain()
        TestData.Add(ConnStr, New TKInterfaceLeaf With {.ClusterCode = TestData.Cluster, .InterfaceID = 1, .PropertyCode = TestData.Prop, .VacationTypeCode = "SL",
                                                        .InRecordCode = "LI", .OutRecordCode = "LO", .OTInRecord = "LI", .OTOutRecord = "LO"})
        Import("T1,2024-03-08 08:00,I,1", "T1,2024-03-08 10:00,LO,1", "T1,2024-03-08 12:00,LI,1", "T1,2024-03-08 17:00,O,1")

        Assert.Equal({"000001 A 08/03 08:00-10:00 True", "000001 L 08/03 10:00-12:00 True", "000001 A 08/03 12:00-17:00 True"}, StoredRecords())
    End Sub

    ''' <summary>
    ''' A device of the location that no interface reads (a manual gate, listed first) does not stop
    ''' the import of the file the other device's interface reads.
    ''' </summary>
    <Fact>
    Public Sub DeviceWithoutAnInterfaceDoesNotStopTheImport()
        TestData.Add(ConnStr, New TKDevice With {.ClusterCode = TestData.Cluster, .DeviceNumber = 0, .DeviceName = "Manual", .LocationID = 1, .Active = True, .ForTK = True})
        Import("T1,2024-03-04 08:00,I,1", "T1,2024-03-04 17:00,O,1")

        Assert.Equal({"000001 A 04/03 08:00-17:00 True"}, StoredRecords())
    End Sub

End Class
