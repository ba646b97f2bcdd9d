Imports System.Globalization
Imports System.Threading
Imports Xunit
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.SystemViews.Rights
Imports Monitor = Raldano.Bayan.Entities.Extensions.Views.Attendance.Monitor
Imports Profile = Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile

' Bayan: the computed members of the attendance monitor view and the rights bit-string rules.
Public Class BayanViewsTests

    <Fact>
    Public Sub MonitorHoursCountIsCheckOutMinusCheckIn()
        ' 08:00 to 16:30 gives 8 hours 30 minutes.
        Dim row As New Monitor.MainDetails With {.CheckInDate = #2016-01-10 08:00#, .CheckOutDate = #2016-01-10 16:30#}
        Assert.Equal(New TimeSpan(8, 30, 0), row.HoursCount)
    End Sub

    <Fact>
    Public Sub MonitorHoursCountIsZeroWithoutCheckOut()
        ' With no CheckOutDate, the result is zero rather than negative or an error.
        Dim row As New Monitor.MainDetails With {.CheckInDate = #2016-01-10 08:00#}
        Assert.Equal(TimeSpan.Zero, row.HoursCount)
    End Sub

    <Fact>
    Public Sub MenuRightsOrPadsTheShorterStringAndOrsEachDigit()
        ' "12" OR "4": the second string pads to "40"; 1 OR 4 = 5, 2 OR 0 = 2.
        Assert.Equal("52", MenuRights.ORLogicOperation("12", "4"))
    End Sub

    <Fact>
    Public Sub MenuRightsOrViewOnlyGivesWayToTheOtherRightAndNineWins()
        ' 8 (view only) with 0 stays 8 and with 3 becomes 3; 9 (add only) with 0 stays 9.
        Assert.Equal("839", MenuRights.ORLogicOperation("809", "030"))
        ' The same rule applies to single digits: 8 with 3 gives 3.
        Assert.Equal("3", MenuRights.ORLogicOperation("8", "3"))
    End Sub

    <Fact>
    Public Sub UserFlagsReadsTheCharacterAtTheIndexAndPastTheEndIsFalse()
        ' Indexes start at 0, and the character at index 1 of "010" is '1'.
        Assert.True(UserFlags.GetFlagValueByFlagIndex(1, "010"))
        Assert.False(UserFlags.GetFlagValueByFlagIndex(0, "010"))
        ' Index 7 is past the end of the three-character string; the result is False and nothing
        ' is thrown.
        Assert.False(UserFlags.GetFlagValueByFlagIndex(7, "010"))
    End Sub

    <Fact>
    Public Sub UserFlagsSetPadsWithZerosThenReplaces()
        Dim bits As String = "01"
        ' The variable itself changes, so bits is passed by reference. "01" is padded with zeros
        ' to "01000", and then index 4 is set to 1.
        UserFlags.SetFlagValue(4, 1, bits)
        Assert.Equal("01001", bits)
        ' A value of -1 leaves the string as it was.
        UserFlags.SetFlagValue(1, -1, bits)
        Assert.Equal("01001", bits)
    End Sub

    <Fact>
    Public Sub DecimalFormatAcceptsAZeroWithDecimalsAndADecimalComma()
        ' Parsing "0.00" keeps two decimal places in the value.
        Assert.True(Functions.IsValidDecimalFormat(Decimal.Parse("0.00", CultureInfo.InvariantCulture), 2))
        ' The culture is saved here and restored in Finally, so later tests on this thread don't
        ' run under de-DE.
        Dim Culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
            ' Under de-DE the decimal separator is a comma, and 1000.5 is still accepted with 2
            ' decimals.
            Assert.True(Functions.IsValidDecimalFormat(1000.5D, 2))
        Finally
            Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    <Fact>
    Public Sub GraphVertexThatDependsOnItselfIsACycle()
        ' "EmployeeNumber" names the property used as each vertex's ID, which the assertions read
        ' as "1" and "2".
        Dim Nodes As New Graph.Graph(Of Profile.MainDetails)("EmployeeNumber")
        Dim Self As New Profile.MainDetails With {.EmployeeNumber = "1"}, Other As New Profile.MainDetails With {.EmployeeNumber = "2"}
        Nodes.AddNodes(New List(Of Profile.MainDetails) From {Self, Other})
        Nodes.AddArc(Self, Self)
        ' Vertex 1 forms a cycle through its arc to itself, while vertex 2 has no arcs and stays
        ' an independent component.
        Dim Components = New Graph.StronglyConnectedComponentFinder(Of Profile.MainDetails)().DetectCycle(Nodes.Vertices)
        Assert.Equal("1", Components.Cycles().Single().Single().ID)
        Assert.Equal("2", Components.IndependentComponents().Single().Single().ID)
    End Sub

End Class
