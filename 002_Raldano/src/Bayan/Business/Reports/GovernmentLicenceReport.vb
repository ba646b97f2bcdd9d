' Builds an HR-mode government licence report whose single data set is the CustomMOLView list from
' GetMOLDS, returned only when the filters validate. It loads the master page and offers the
' Hijri-dates option. It filters by employee type, admin unit, occupation and employee, plus an
' employee-status option. The main title is looked up from the GovernmentLicence entry, and the
' two subtitles describe the selected employee types and employee statuses.
Imports Raldano.Bayan.Business.Reports
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports
Partial Public Class GovernmentLicenceReport
    Inherits BayanReportBase

    Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property
    ''' <summary>
    ''' Throws ReportException when ValidFilters is False. Otherwise the returned list always has
    ''' one element.
    ''' </summary>
    Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New ReportException
        End If
        Dim ListObjs As New List(Of IEnumerable)
        'Get Employees
        Dim EmployeesView As List(Of ReportViews.CustomMOLView) = GetMOLDS()


        ListObjs.Add(EmployeesView)

        Return ListObjs

    End Function

    Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)


    End Sub

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.GovernmentLicence)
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
        ' Four selection groups are OR-combined into one flag value and registered in a single
        ' call.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations Or MultiSelectionArrays.Employees)
    End Sub

    Public Overrides Sub RegisterOptions()
        ' Adds HijriDates to the filter criteria as a selectable option for this report.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        ' Called without a mode argument, whereas the certificate report passes FilterModeEnum.HR.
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
            ' Title lookup uses the GovernmentLicence entry with MainTitleDetailPartEnum.None as
            ' its detail part.
            Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.GovernmentLicence, MainTitleDetailPartEnum.None)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2 As String
        Get
            Return GetSubTitle(SubTitle2Enum.EmployeesStatus)
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Needs non-empty cluster, property and session only. UserID is not checked, so UserID
            ' 0 with all three strings set still returns True.
            If Not String.IsNullOrEmpty(ClusterCode) AndAlso Not String.IsNullOrEmpty(PropertyCode) AndAlso Not String.IsNullOrEmpty(SessionID) Then
                Return True
            Else : Return False
            End If
        End Get
    End Property

End Class

End Namespace
