' Bayan copy of the Daltedex report file Daltedex/Business/Reports/GroupBandClasses.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Base of the grouping bands. A subclass supplies FieldType, FieldName and the two
    ''' sort-dependent lookups, and SetGroupHeadersAndFooter then binds the matching Stimulsoft
    ''' header and footer bands from a loaded report.
    ''' </summary>
    Public MustInherit Class BaseGroupBand

        ''' <summary>
        ''' Both band properties are filled only by SetGroupHeadersAndFooter. They stay Nothing
        ''' until it runs, and they also stay Nothing for a field type that has no case there.
        ''' </summary>
        Public Property GroupHeader As Stimulsoft.Report.Components.StiGroupHeaderBand
        Public Property GroupFooter As Stimulsoft.Report.Components.StiGroupFooterBand

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Picks the header and footer pair by the band's FieldType and looks each one up by a
        ''' fixed component name, so a report template must contain both named components for that
        ''' type. The results of GetComponentByName go into the typed band properties by implicit
        ''' conversion. A field type with no case, such as Grade, leaves both properties as they
        ''' were. Report is passed ByRef but is only read here.
        ''' </summary>
        Public Sub SetGroupHeadersAndFooter(ByRef Report As Stimulsoft.Report.StiReport)
            Select Case Me.FieldType
                Case ReportProcessingMethod.FieldType.Currency
                    Me.GroupHeader = Report.GetComponentByName("CurrencyGroupHeader")
                    Me.GroupFooter = Report.GetComponentByName("CurrencyGroupFooter")

                Case ReportProcessingMethod.FieldType.Level1Unit
                    Me.GroupHeader = Report.GetComponentByName("UnitLevel1GroupHeader")
                    Me.GroupFooter = Report.GetComponentByName("UnitLevel1GroupFooter")

                Case ReportProcessingMethod.FieldType.Level2Unit
                    Me.GroupHeader = Report.GetComponentByName("UnitLevel2GroupHeader")
                    Me.GroupFooter = Report.GetComponentByName("UnitLevel2GroupFooter")

                Case ReportProcessingMethod.FieldType.Level3Unit
                    Me.GroupHeader = Report.GetComponentByName("UnitLevel3GroupHeader")
                    Me.GroupFooter = Report.GetComponentByName("UnitLevel3GroupFooter")

                Case ReportProcessingMethod.FieldType.LastLevelUnit
                    Me.GroupHeader = Report.GetComponentByName("UnitLastLevelGroupHeader")
                    Me.GroupFooter = Report.GetComponentByName("UnitLastLevelGroupFooter")

                Case ReportProcessingMethod.FieldType.Occupation
                    Me.GroupHeader = Report.GetComponentByName("OccupationGroupHeader")
                    Me.GroupFooter = Report.GetComponentByName("OccupationGroupFooter")

                Case ReportProcessingMethod.FieldType.DocumentNumber
                    Me.GroupHeader = Report.GetComponentByName("DocumentGroupHeader")
                    Me.GroupFooter = Report.GetComponentByName("DocumentGroupFooter")

                Case ReportProcessingMethod.FieldType.AccountNumber
                    Me.GroupHeader = Report.GetComponentByName("AccountsGroupHeader")
                    Me.GroupFooter = Report.GetComponentByName("AccountsGroupFooter")

                Case ReportProcessingMethod.FieldType.Bank
                    Me.GroupHeader = Report.GetComponentByName("BankGroupHeader")
                    Me.GroupFooter = Report.GetComponentByName("BankGroupFooter")

                Case ReportProcessingMethod.FieldType.BankBranch
                    Me.GroupHeader = Report.GetComponentByName("BankBranchGroupHeader")
                    Me.GroupFooter = Report.GetComponentByName("BankBranchGroupFooter")

            End Select
        End Sub

        ''' <summary>
        ''' Returns the name of the column, as text, that orders the groups for the chosen sorting
        ''' option.
        ''' </summary>
        Public MustOverride Function GetGroupSortOrder(SortOrder As GroupBySortingOptions) As String

        ''' <summary>
        ''' Returns the field that decides group membership for the chosen sorting option.
        ''' GradeGroupBand shows one such mapping, where two options can share the same field.
        ''' </summary>
        Public MustOverride Function GetGroupCondition(SortOrder As GroupBySortingOptions) As ReportProcessingMethod.FieldName

        ''' <summary>
        ''' SetGroupHeadersAndFooter reads FieldType to choose the band pair. FieldName names the
        ''' field the band is built on.
        ''' </summary>
        Public MustOverride ReadOnly Property FieldType As ReportProcessingMethod.FieldType
        Public MustOverride ReadOnly Property FieldName As ReportProcessingMethod.FieldName

    End Class

    ''' <summary>
    ''' Adds the GroupByOptions value that each concrete band reports as its grouping.
    ''' </summary>
    Public MustInherit Class GroupBand
        Inherits BaseGroupBand

        Public MustOverride ReadOnly Property GroupBy As GroupByOptions
    End Class
End Namespace
