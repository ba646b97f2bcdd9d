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
Imports Raldano.Bayan.Business.Reports.ReportProcessingMethod

Namespace Bayan.Business.Reports
''' <summary>
''' Sets up the inherited data-band report with a currency grouping, bank and bank-branch groupings,
''' and an employee data cell.
''' </summary>
Public Class CurrencyAndBankAndBankBranchGroupingReportProcessingMethod
  
    Inherits BaseReportProcessingDataBandMethod

    Public Sub New(ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)))

        ' The base constructor runs first, so the lists and UseMultiCurrencyFlag used below are
        ' already set by it.
        MyBase.New(ControlDependOnReportTypeParameter)
        ' The currency band goes into UsedGroupBandList rather than GroupBandList and takes the
        ' inherited multi-currency flag.
        UsedGroupBandList.Add(New CurrencyGroupBand(UseMultiCurrencyFlag))
        GroupBandList.Add(New BankGroupBand)
        ' Added after the bank band, so GroupBandList holds bank before bank branch.
        GroupBandList.Add(New BankBranchGroupBand)
        DataCellList.Add(New EmployeeDataCell())

    End Sub

    
End Class
End Namespace
