' Builds an account-number grouping report with a currency group. The constructor registers a
' currency group band that depends on the multi-currency flag, plus an account group band, and
' keeps the list of transaction codes. SetBehavior forces grouping by account number.
' SetGroupHeadersAndFooters then adds one dynamic column per code, up to six, to the header panel,
' the detail data panel and, in detailed mode only, the totals panel.
Imports System.Drawing.Printing
Imports Raldano.Bayan.Reports.Reports
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports System.Linq
Imports EntityFramework.Extensions
Imports Raldano.Bayan.Entities
Imports Stimulsoft.Report.Components.ShapeTypes
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Resources
Imports System.Globalization.CultureInfo
Imports Raldano.Bayan.Business.Reports.ReportProcessingMethod

Namespace Bayan.Business.Reports
Public Class CurrencyAndAccountNumberGroupingReportProcessingMethod
    Inherits BaseReportProcessingDataBandMethod
  
#Region "Fields"
    ''' <summary>
    ''' Supplies the dynamic columns. Only the first six entries are used, and a Nothing list would
    ''' fail in each loop.
    ''' </summary>
    Dim _TCodes As List(Of BOTCodeSetup)

#End Region

#Region "Constructors"

    'Fields Initialization
    Public Sub New(ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)), ByVal TCodes As List(Of BOTCodeSetup))

        MyBase.New(ControlDependOnReportTypeParameter)
        ' UseMultiCurrencyFlag is read only after the base constructor has run. The currency band
        ' goes into UsedGroupBandList, whereas the account band goes into GroupBandList.
        UsedGroupBandList.Add(New CurrencyGroupBand(UseMultiCurrencyFlag))
        GroupBandList.Add(New AccountGroupBand)
        _TCodes = TCodes
    End Sub

#End Region

#Region "BreakPage"

#End Region

#Region "GroupConditions"

    ''' <summary>
    ''' Overwrites the caller's ByRef value whatever was passed in, so this report always groups by
    ''' account number.
    ''' </summary>
    Public Overrides Sub SetBehavior(ByRef GroupOption As GroupByOptions)
        GroupOption = GroupByOptions.AccountNumber
    End Sub

#End Region

#Region "Group Headers and Footers"


    ''' <summary>
    ''' The base headers and footers are set up first, and the dynamic columns are added afterwards.
    ''' </summary>
    Public Overrides Sub SetGroupHeadersAndFooters()
        MyBase.SetGroupHeadersAndFooters()
        Dim DetailHeaderPanel As StiPanel = Report.GetComponentByName("DetailHeaderPanel")
        Dim DetailDataBandPanel As StiPanel = Report.GetComponentByName("DetailDataBandPanel")
        Dim MainTotalDataBandPanel As StiPanel = Report.GetComponentByName("MainTotalDataBandPanel")
        Dim SummarizedHeaderPanel As StiPanel = Report.GetComponentByName("SummarizedHeaderPanel")

        If Not SummarizedReport Then
            Report.Pages(0).Orientation = StiPageOrientation.Landscape
        End If


        If Not DetailHeaderPanel Is Nothing Then
                Dim DetailColumnText As StiText
        For i As Integer = 0 To _TCodes.Count - 1

            ' The condition caps the columns at six (indices 0 to 5). With ten codes the loop
            ' still runs ten times, but codes 6 to 9 get no column.
            If (i <= 5) Then
                DetailColumnText = New StiText()
                DetailColumnText.DockStyle = StiDockStyle.Left
                DetailColumnText.Width = 1.7
                DetailColumnText.Height = 0.4
                ' The header text is the code followed by the literal "|BOTCodeName", and the
                ' component name is set to that same text.
                DetailColumnText.Text = _TCodes(i).TCode + "|" + "BOTCodeName"
                DetailColumnText.Name = DetailColumnText.Text
                DetailHeaderPanel.Components.Add(DetailColumnText)
                End If
        Next
        End If


        ' The totals row is filled only in detailed mode. Its cells hold the literal text "T0",
        ' "T1" and so on, and are named DataT0Code, DataT1Code and so on.
        If Not SummarizedReport Then
            If Not MainTotalDataBandPanel Is Nothing Then
                Dim DataTColumnText As StiText
                For i As Integer = 0 To _TCodes.Count - 1

                    If (i <= 5) Then
                        DataTColumnText = New StiText()
                        DataTColumnText.DockStyle = StiDockStyle.Left
                        DataTColumnText.Width = 1.7
                        DataTColumnText.Height = 0.4
                        DataTColumnText.Text = "T" + i.ToString()
                        DataTColumnText.Name = "DataT" + i.ToString() + "Code"
                        MainTotalDataBandPanel.Components.Add(DataTColumnText)
                    End If
                Next
            End If
        End If


        If Not DetailDataBandPanel Is Nothing Then
            Dim DataColumnText As StiText
            For i As Integer = 0 To _TCodes.Count - 1

                If (i <= 5) Then
                    DataColumnText = New StiText()
                    DataColumnText.DockStyle = StiDockStyle.Left
                    DataColumnText.Width = 1.7
                    DataColumnText.Height = 0.4
                    ' Binds the cell to the first data set. For i = 2 the expression is "{<first
                    ' data set name>.T2Code}".
                    DataColumnText.Text = "{" + DataSetNames(0) + ".T" + i.ToString + "Code}"
                    ' The names DataT0, DataT1 and so on differ from the totals panel's DataT0Code
                    ' names, so the two sets do not collide.
                    DataColumnText.Name = "DataT" + i.ToString()
                    DetailDataBandPanel.Components.Add(DataColumnText)
                End If
            Next
        End If
    End Sub

#End Region

End Class
End Namespace
