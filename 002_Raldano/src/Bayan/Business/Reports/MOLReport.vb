' Defines an HR-filtered report. It checks three session values, returns a list holding one data
' set built by GetMOLDS, and loads its layout bytes for the MOLReport entry. The Register methods
' add the filters a user can set: four multi-selection lists, Hijri dates and an employee status
' option. The date, grouping, sorting and print option methods add nothing. A plain row class for
' employee degree records sits alongside the report.
Namespace Bayan.Business.Reports
Partial Public Class MOLReport
    Inherits BayanReportBase

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property

    ''' <summary>
    ''' Validation comes first, so a report missing any of ClusterCode, PropertyCode or SessionID
    ''' throws ReportException before any data is fetched; otherwise the returned list always holds
    ''' exactly one entry.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not Me.ValidFilters Then Throw New Raldano.Bayan.Entities.Extensions.ReportException
        Dim Datasource = New System.Collections.Generic.List(Of System.Collections.IEnumerable)

        Dim MOLDS = GetMOLDS()
        Datasource.Add(MOLDS)
        Return Datasource

    End Function

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.MOLReport)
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


        ' The four flags are combined with Or into one value, so the helper receives the employee,
        ' employee type, admin unit and occupation selections in a single call.
        Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)

    End Sub

    Public Overrides Sub RegisterOptions()



        Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()

        Me.AddEmployeeStatusOption()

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
            ' All three values must be non-null and non-empty: with ClusterCode "C1", PropertyCode
            ' "" and any SessionID, the result is False and getDatasource throws.
            If String.IsNullOrEmpty(Me.ClusterCode) OrElse String.IsNullOrEmpty(Me.PropertyCode) OrElse String.IsNullOrEmpty(Me.SessionID) Then Return False Else Return True
        End Get
    End Property

End Class

Public Class EmpDegreesView
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property DegreeCode As String
    Public Property DegreeName As String
    Public Property Specialty As String
    Public Property DegreeYear As Integer
    Public Property Institute As String
End Class
End Namespace
