' Defines an HR-filtered report that validates three session values and returns a list with one
' data set from GetSecurityDS, with its layout loaded from the SecurityReport entry. Its Register
' methods add four multi-selection lists, Hijri dates and an employee status filter, while the
' other option groups register nothing. PoliceReport builds one of these internally and calls
' GetSecurityDS on it directly.
Namespace Bayan.Business.Reports
Partial Public Class SecurityReport
    Inherits BayanReportBase

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property

    ''' <summary>
    ''' A missing ClusterCode, PropertyCode or SessionID raises ReportException here, so callers
    ''' never get a partly built list; a valid call returns a list of exactly one data set.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not Me.ValidFilters Then Throw New Raldano.Bayan.Entities.Extensions.ReportException

        Dim Datasource = New System.Collections.Generic.List(Of System.Collections.IEnumerable)

        Dim SecurityDS = GetSecurityDS()
        Datasource.Add(SecurityDS)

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
        ' The bytes are looked up by the SecurityReport enum value; PoliceReport passes its own
        ' value, which is how the two reports share rows but differ in layout.
        Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.SecurityReport)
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
            ' Empty strings fail the same as Nothing, because String.IsNullOrEmpty treats both as
            ' missing, and OrElse stops at the first missing value.
            If String.IsNullOrEmpty(Me.ClusterCode) OrElse String.IsNullOrEmpty(Me.PropertyCode) OrElse String.IsNullOrEmpty(Me.SessionID) Then Return False Else Return True
        End Get
    End Property
End Class
End Namespace
