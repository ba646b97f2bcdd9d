' Bayan copy of the Daltedex report file Daltedex/Business/Reports/BaseProcessingMethod.vb (the sibling line's report base), in the Bayan types.
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Entities.Extensions
Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Base for report processing steps. A subclass states whether it targets a data-band or a
    ''' cross-tab report, and Complie prepares and compiles the Stimulsoft report for that case.
    ''' </summary>
    Public MustInherit Class BaseProcessingMethod
        Public Enum ReportTypeEnum
            DataBand = 1
            CrossTab = 2
        End Enum
        Protected CorssTabID As String
        Protected MainDataSourceName As String
        Protected Report As Stimulsoft.Report.StiReport
        Public Lexicon As Object
        Public MustOverride ReadOnly Property ReportType() As ReportTypeEnum
        Enum CrossTabComponentType
            CrossTabRow = 1
            CrossTabTitleRow = 2
            CrossTabRowTotal = 3
        End Enum

        Public Overridable Sub SetCorssTabComponents()

        End Sub
        Public Overridable Sub SetComponents()

        End Sub
        ''' <summary>
        ''' Stores the report and the main data source name in fields first, so
        ''' SetCorssTabComponents overrides can read them when they run below.
        ''' </summary>
        Public Overridable Sub Complie(ByRef _Report As Stimulsoft.Report.StiReport, ByRef MainDataSourceNameParameter As String)
            Report = _Report
            MainDataSourceName = MainDataSourceNameParameter
            If ReportType = BaseProcessingMethod.ReportTypeEnum.CrossTab Then
                ' The cross-tab component is looked up under two names, Cross_Tab1 first. A
                ' cross-tab report that has neither stops here with NotImplementedException and is
                ' never compiled.
                If Not Report.GetComponentByName("Cross_Tab1") Is Nothing Then
                    CorssTabID = "Cross_Tab1"
                ElseIf Not Report.GetComponentByName("CrossTab1") Is Nothing Then

                    CorssTabID = "CrossTab1"
                Else
                    Throw New NotImplementedException
                End If
                SetCorssTabComponents()
            End If

            ' Compiling comes last, so any component changes made above are part of the compiled
            ' report.
            Report.Compile()
        End Sub

    End Class


End Namespace
