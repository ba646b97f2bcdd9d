' Defines an HR-mode report whose data is a single employee-certificate list, built only after the
' filters pass validation. The layout bytes come from GetReprot for the EmployeeCertificate entry,
' with no master page, no styles and no titles. Filter registration offers employee-type and
' employee multi-selection, an HR employee-status option, and sorting by employee number or name.
' RegisterVariables then passes the logo, the alternate-name flag, the date format and the chosen
' sort to the layout.
Imports Raldano.Bayan.Business.Reports
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports
Partial Public Class EmployeeCertificateReprot
    Inherits BayanReportBase


    Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property
    ''' <summary>
    ''' Returns a list with exactly one element, the certificate employee data. It throws a bare
    ''' ReportException when ValidFilters is False, so cluster, property, session and user must be
    ''' set before it is called.
    ''' </summary>
    Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New ReportException
        End If
        Dim ListObjs As New List(Of IEnumerable)
        'Get Employees
        Dim EmployeesView = GetEmployeesCertificateDS()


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
            Return False
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.EmployeeCertificate)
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
        ' The flags are OR-combined, so one call registers both the employee-type picker and the
        ' employee picker.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.Employees)
    End Sub

    Public Overrides Sub RegisterOptions()

    End Sub

    Public Overrides Sub RegisterOtherOptions()
        ' Passes FilterModeEnum.HR, which matches this report's FilterMode.
        AddEmployeeStatusOption(FilterModeEnum.HR)
    End Sub

    Public Overrides Sub RegisterPrintOptions()

    End Sub

    Public Overrides Sub RegisterSortGroupOptions()

    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' Only these two sort options are offered. RegisterVariables checks which one was chosen.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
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
            ' A blank cluster, property or session, or a UserID of 0, fails validation. For
            ' example, UserID 0 returns False even when all three strings are set.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse UserID = 0 Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Overrides Sub RegisterVariables()
        ' Reads the common variables on the filter criteria, so those must be filled before this
        ' runs. Only the logo is copied from the result.
        Dim MasterPageVariables As MasterPageVariablesView = Helper.GetMasterPageVariables(DataContext, FilterCriteiraObj.CommonVeriables.ClusterCode, FilterCriteiraObj.CommonVeriables.PropertyCode, FilterCriteiraObj.CommonVeriables.UserID, FilterCriteiraObj.CommonVeriables.DisplayAlternateNames)
        ReportVariables.Add("ReportLogoVariable", MasterPageVariables.ReportLogoVariable)
        ' Uses the report's own DisplayAlternateNames property rather than reading it back from
        ' MasterPageVariables.
        ReportVariables.Add("DisplayAlternateNames", DisplayAlternateNames)
        Dim DateFormat As String = Helper.GetStringFormat(Helper.StringFormatEnum.DateFormat, Nothing)
        ReportVariables.Add("DateFormat", DateFormat)


        ' True only when the chosen sort is EmployeeNumber. Choosing EmployeeName gives False.
        ReportVariables.Add("SortByCode", Helper.GetSortByOption(FilterCriteiraObj) = ReportSortingOption.EmployeeNumber)


    End Sub
End Class


End Namespace
