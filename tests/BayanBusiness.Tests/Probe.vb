Imports Raldano.Bayan.Entities
Imports Xunit
Public Class Probe
    <Fact>
    Public Sub P()
        Dim C = TestData.NewConnectionString()
        TestData.SeedProperty(C)
        Dim ST As New Raldano.Bayan.Business.ST.ST(C)
        Dim P = ST.GetProperty("C1", "P1")
        Assert.True(P IsNot Nothing, "prop")
        Assert.True(P.HRSetup IsNot Nothing, "hrsetup")
        Assert.True(P.PayrollSetup IsNot Nothing, "payrollsetup")
        Dim U = ST.GetUser("C1", 1)
        Assert.True(U IsNot Nothing, "user")
        Assert.True(U.UserEmployeetypes.Count = 1, "uet " & U.UserEmployeetypes.Count)
    End Sub
End Class
