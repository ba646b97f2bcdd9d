' Adapts a Stimulsoft report template so that one template serves both a salary-showing and a
' salary-hiding layout, in either a summarized or a detailed form. The constructor stores the
' hide-salaries choice. SetGroupConditions uses that choice and SummarizedReport to enable one of
' two header panels and remove the bands that do not apply from Page1. SetBreakPages and
' SetPrintOnAllPages copy this method's NewPageBefore and PrintOnAllPages settings onto the two
' unit-level group headers. They replace the base behaviour, since neither calls MyBase.
Imports System.Drawing.Printing
Imports Raldano.Bayan.Reports.Reports
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports EntityFramework.Extensions
Imports Raldano.Bayan.Entities
Imports Stimulsoft.Report.Components.ShapeTypes
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Resources
Imports System.Globalization.CultureInfo
Imports Stimulsoft.Report.Components.LevelType
Namespace Bayan.Business.Reports
Public Class AnnualBudgetDiscrepanciesProcessingMethod
    Inherits BaseReportProcessingDataBandMethod

    ''' <summary>
    ''' Set once in the constructor and read by SetGroupConditions to choose between each pair of
    ''' "with salaries" and "without salaries" components.
    ''' </summary>
    Dim _HideSalaries As Boolean
    'Fields Initialization
    Public Sub New(ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)), ByVal HideSalaries As Boolean)
        MyBase.New(ControlDependOnReportTypeParameter)
        _HideSalaries = HideSalaries
    End Sub


    ''' <summary>
    ''' The base conditions are applied before any band is removed. The header panels and Page1 are
    ''' used without a Nothing check, so the template must contain them under exactly these names.
    ''' </summary>
    Public Overrides Sub SetGroupConditions()
        MyBase.SetGroupConditions()
        Dim HeaderDiscrepancies As StiPanel = Report.GetComponentByName("HeaderWithSalaries")
        Dim HeaderDiscrepanciesNoSalaries As StiPanel = Report.GetComponentByName("HeaderWithoutSalaries")
        Dim DataBand As StiDataBand = Report.GetComponentByName("MainDataBand")
        Dim DataBandNoSalaries As StiDataBand = Report.GetComponentByName("DataBandNoSalaries")
        Dim SummarizedDataBand As StiDataBand = Report.GetComponentByName("SummarizedDataBand")
        Dim GroupHeaderBand1 As StiGroupHeaderBand = Report.GetComponentByName("GroupHeaderBand1")
        Dim GroupHeaderBand2 As StiGroupHeaderBand = Report.GetComponentByName("GroupHeaderBand2")
        Dim UnitLevel1GroupHeader As StiGroupHeaderBand = Report.GetComponentByName("UnitLevel1GroupHeader")
        Dim UnitLevel1GroupFooter As StiGroupFooterBand = Report.GetComponentByName("UnitLevel1GroupFooter")
        Dim UnitLevel2GroupHeader As StiGroupHeaderBand = Report.GetComponentByName("UnitLevel2GroupHeader")
        Dim UnitLevel2GroupFooter As StiGroupFooterBand = Report.GetComponentByName("UnitLevel2GroupFooter")
        Dim GH As StiGroupHeaderBand = Report.GetComponentByName("GH")
        Dim GF As StiGroupFooterBand = Report.GetComponentByName("GF")
        Dim GFNoSalaries As StiGroupFooterBand = Report.GetComponentByName("GFNoSalaries")
        Dim SectionsGFNoSalaries As StiGroupFooterBand = Report.GetComponentByName("SectionsGFNoSalaries")
        Dim DepartmentsGFNoSalaries As StiGroupFooterBand = Report.GetComponentByName("DepartmentsGFNoSalaries")
        Dim GrandTotalsGF As StiGroupFooterBand = Report.GetComponentByName("GrandTotalsGF")
        Dim GrandTotalsGFNoSalaries As StiGroupFooterBand = Report.GetComponentByName("GrandTotalsGFNoSalaries")

        ' Exactly one of the two header panels ends up enabled; the other stays in the report but
        ' is not rendered.
        If _HideSalaries Then
            HeaderDiscrepanciesNoSalaries.Enabled = True
            HeaderDiscrepancies.Enabled = False
        Else
            HeaderDiscrepanciesNoSalaries.Enabled = False
            HeaderDiscrepancies.Enabled = True
        End If
        ' Removal acts on Page1's own component collection. A band nested inside another container
        ' would not be taken out by these calls.
        Dim Page As StiPage = Report.GetComponents()("Page1")
        ' Summarized mode removes both detail data bands and keeps SummarizedDataBand. Detailed
        ' mode removes SummarizedDataBand and keeps only the data band that matches the salary
        ' choice. For example, with hidden salaries in detailed mode, what remains is
        ' GroupHeaderBand2, DataBandNoSalaries, GFNoSalaries, the departments and sections
        ' no-salary footers, and GrandTotalsGFNoSalaries. The unit-level group headers are not
        ' removed in any branch.
        If SummarizedReport Then
            If _HideSalaries Then
                Page.Components.Remove(GroupHeaderBand1)
                Page.Components.Remove(GF)
                Page.Components.Remove(UnitLevel1GroupFooter)
                Page.Components.Remove(UnitLevel2GroupFooter)
                Page.Components.Remove(GrandTotalsGF)
            Else
                Page.Components.Remove(GroupHeaderBand2)
                Page.Components.Remove(GFNoSalaries)
                Page.Components.Remove(DepartmentsGFNoSalaries)
                Page.Components.Remove(SectionsGFNoSalaries)
                Page.Components.Remove(GrandTotalsGFNoSalaries)
            End If
            Page.Components.Remove(DataBand)
            Page.Components.Remove(DataBandNoSalaries)
        Else
            If _HideSalaries Then
                Page.Components.Remove(GroupHeaderBand1)
                Page.Components.Remove(DataBand)
                Page.Components.Remove(GF)
                Page.Components.Remove(UnitLevel1GroupFooter)
                Page.Components.Remove(UnitLevel2GroupFooter)
                Page.Components.Remove(GrandTotalsGF)
            Else
                Page.Components.Remove(GroupHeaderBand2)
                Page.Components.Remove(DataBandNoSalaries)
                Page.Components.Remove(GFNoSalaries)
                Page.Components.Remove(DepartmentsGFNoSalaries)
                Page.Components.Remove(SectionsGFNoSalaries)
                Page.Components.Remove(GrandTotalsGFNoSalaries)
            End If
            Page.Components.Remove(SummarizedDataBand)
        End If

    End Sub

    ''' <summary>
    ''' The Nothing checks let a template without these headers pass unchanged, unlike
    ''' SetGroupConditions, which assumes its components exist.
    ''' </summary>
    Public Overrides Sub SetBreakPages()
        Dim Level1GroupHeader As StiGroupHeaderBand = Report.GetComponentByName("UnitLevel1GroupHeader")
        Dim Level2GroupHeader As StiGroupHeaderBand = Report.GetComponentByName("UnitLevel2GroupHeader")
        If Not Level1GroupHeader Is Nothing Then Level1GroupHeader.NewPageBefore = Me.NewPageBefore
        If Not Level2GroupHeader Is Nothing Then Level2GroupHeader.NewPageBefore = Me.NewPageBefore

    End Sub
    ''' <summary>
    ''' This follows the same pattern as SetBreakPages, but for repeating the headers on every page.
    ''' </summary>
    Public Overrides Sub SetPrintOnAllPages()

        Dim Level1GroupHeader As StiGroupHeaderBand = Report.GetComponentByName("UnitLevel1GroupHeader")
        Dim Level2GroupHeader As StiGroupHeaderBand = Report.GetComponentByName("UnitLevel2GroupHeader")
        If Not Level1GroupHeader Is Nothing Then Level1GroupHeader.PrintOnAllPages = Me.PrintOnAllPages
        If Not Level2GroupHeader Is Nothing Then Level2GroupHeader.PrintOnAllPages = Me.PrintOnAllPages
    End Sub

End Class
End Namespace
