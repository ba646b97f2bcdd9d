Imports System.Text
Imports Xunit
Imports Raldano.Daltedex.Reports

Public Class FunctionsTests

    <Fact>
    Public Sub GetReportTemplates_PortraitReadsThePortalMasterPage_OtherValuesGiveNothing()
        ' The template bytes are decoded as UTF-8 and checked for the root StiReport element with
        ' its name.
        Assert.Contains("<StiReport Name=""PortalMasterPage"">", Encoding.UTF8.GetString(Functions.GetReportTemplates(ReportOrientation.Portrait)))
        ' Casting 0 gives a value that isn't Portrait, and the call gives Nothing for it.
        Assert.Null(Functions.GetReportTemplates(CType(0, ReportOrientation)))
    End Sub

    <Fact>
    Public Sub GetReprot_MapsTheReportToItsLayout_UnlistedReportGivesNothing()
        Assert.Contains("<StiReport Name=""EmployeePrevJobs"">", Encoding.UTF8.GetString(Functions.GetReprot(ReportEnum.PreviousJobs)))
        Assert.Null(Functions.GetReprot(CType(0, ReportEnum)))
    End Sub

    <Fact>
    Public Sub GetCheckBoxPic_GivesTheCheckBoxImageAsJpeg()
        Dim Bytes = Functions.GetCheckBoxPic()
        ' JPEG data starts with the bytes FF D8, so the first two bytes identify the format.
        Assert.Equal(New Byte() {&HFF, &HD8}, Bytes.Take(2).ToArray())
    End Sub

End Class
