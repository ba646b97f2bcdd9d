' Builds an HR-mode report with a single data collection, which comes from GetIntellegenceDS and
' is produced only after the cluster, property and session values have been set. Its overrides
' supply DaltedexReportBase with its settings: the layout bytes for ReportEnum.Intellegence,
' multi-selection of employees, employee types, admin units and occupations, a Hijri dates option,
' the employee status option and a DateFormat variable. The date, grouping, sorting, sort-group
' and print registrations are left empty, and both titles are Nothing.
Imports Raldano.Daltedex.Business
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence
Imports Raldano.Core
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities.Extensions

Namespace Daltedex.Business.Reports
    Partial Public Class IntellegenceReport
        Inherits DaltedexReportBase
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Validation runs first, so a missing cluster code, property code or session ID raises
            ' ReportException before any data is fetched.
            If ValidFilters = False Then
                Throw New ReportException
            End If
            ' The list has one entry per dataset the layout binds to, and this report adds just
            ' the one.
            Dim Datasource As New List(Of System.Collections.IEnumerable)

            Dim Employeedata = GetIntellegenceDS()
            Datasource.Add(Employeedata)

            Return Datasource
        End Function


        Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)

        End Sub



        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Returning Nothing gives the base class no processing method for this report.
            Return Nothing
        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Global.Raldano.Daltedex.Reports.Functions.GetReprot(Global.Raldano.Daltedex.Reports.ReportEnum.Intellegence)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Sub RegisterDateOptions()

        End Sub

        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' The four MultiSelectionArrays flags are combined with Or into one value, so a single
            ' call registers all four selection lists.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

        End Sub

        Public Overrides Sub RegisterOtherOptions()
            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()

        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

        End Sub

        Public Overrides Sub RegisterSortingOptions()


        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return Nothing

            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get

                ' Only these three codes are checked, because this report registers no date
                ' options and so has no period to require.
                If String.IsNullOrEmpty(ClusterCode) Then Return False
                If String.IsNullOrEmpty(PropertyCode) Then Return False
                If String.IsNullOrEmpty(SessionID) Then Return False

                Return True
            End Get
        End Property
        Public Overrides Sub RegisterVariables()

            ' This is a composite format string that renders its first argument as a four-digit
            ' year, two-digit month and two-digit day separated by slashes.
            Dim DateFormat As String = "{0:yyyy/MM/dd}"

            ReportVariables.Add("DateFormat", DateFormat)

        End Sub
    End Class

End Namespace
