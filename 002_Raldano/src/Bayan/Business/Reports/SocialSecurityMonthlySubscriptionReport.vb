' Supplies a payroll-filtered report of monthly social security subscriptions to the report base
' class. The pay month filter is the only registered date option, and it drives both the
' considered start date and validation. getDatasource refuses to run until the cluster, property,
' session and pay month filters are all filled, then returns a one-element list holding the
' subscription dataset. The layout is fetched by its report enum, styles are loaded but no master
' page, and no processing method or header titles are supplied.
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.General
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.ST


Namespace Bayan.Business.Reports
Partial Public Class SocialSecurityMonthlySubscriptionReport
    Inherits BayanReportBase

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public Overrides ReadOnly Property ConsideredStartDate As Date?
        Get
            ' Takes the second slash-separated part of PayMonth as the year, so "03/2024" yields 1
            ' January 2024; a PayMonth with no slash throws an index error here.
            Return New Date(PayMonth.Split("/")(1), 1, 1)
        End Get
    End Property

    Public Overrides Function getDatasource() As List(Of IEnumerable)
        ' Checked first so the dataset query never runs with missing filters; callers get a
        ' ReportException instead.
        If ValidFilters = False Then
            Throw New ReportException
        End If
        Dim DataSource As New List(Of IEnumerable)
        Dim SocialSourceDS = GetSSMonthlySubscriptionDS()
        ' The returned list carries exactly one collection, at index 0.
        DataSource.Add(SocialSourceDS)
        Return DataSource
    End Function

    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return GetReprot(ReportEnum.SocialSecurityMonthlySubscriptionReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            ' Whitespace-only values pass this check; only null or empty strings fail it.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse String.IsNullOrEmpty(PayMonth) Then
                Return False
            Else
                Return True
            End If

        End Get
    End Property

    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function

#Region "Register Report Options"

    Public Overrides Sub RegisterDateOptions()
        ' PayMonth is accepted even when it falls outside the current period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
    End Sub

    Public Overrides Sub RegisterOptions()
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
    End Sub

    Public Overrides Sub RegisterPrintOptions()
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
    End Sub

    Public Overrides Sub RegisterSortingOptions()
    End Sub
#End Region

#Region "Header Properties"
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
#End Region

End Class

End Namespace
