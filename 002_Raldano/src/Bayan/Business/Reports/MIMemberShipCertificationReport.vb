' Builds the membership certification report for the HR filter mode by overriding the hooks of
' BayanReportBase. getDatasource checks the filters, then wraps the certification rows in the list
' of data sets it returns. The Register overrides fill the shared FilterCriteiraObj with grouping,
' multi-selection, sorting and print options. The grouping registered matches the three-level
' grouping and employee sorting processing method.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Reports
Namespace Bayan.Business.Reports
Partial Public Class MIMemberShipCertificationReport

    Inherits BayanReportBase

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property

    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)

        ' All three of ClusterCode, PropertyCode and SessionID must be non-empty, otherwise a
        ' ReportException is thrown before any rows are fetched.
        If Not ValidFilters Then
            Throw New ReportException
        End If

        ' The result is a list of data sets, and this report adds exactly one: the certification
        ' rows as entry zero.
        Dim DataBase As New List(Of IEnumerable)

        Dim R As List(Of MIMemberShipCertificationView) = GetMIMemberShipCertification()

        DataBase.Add(R)

        Return DataBase
    End Function

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' For example, an empty PropertyCode makes the OrElse chain true, so the property
            ' returns False.
            Return Not (String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID))
        End Get
    End Property

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property


    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.MIMemberShipCertificationReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property


    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' This pairs with the grouping registered below: three admin unit levels, then employee.
        Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod
    End Function

    ''' <summary>
    ''' Left empty, so this report adds no date options.
    ''' </summary>
    Public Overrides Sub RegisterDateOptions()
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' The flags are combined with Or into one bit mask, so all four grouping levels are
        ' offered together.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
    End Sub

    Public Overrides Sub RegisterOptions()
        Helper.RegisterDefualtOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        AddEmployeeStatusOption()
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' Employee number is added before employee name, which sets the order of the two sorting
        ' options.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return CStr(GetReportMainTitle(ReportEnum.MIMemberShipCertificationReport, MainTitleDetailPartEnum.None))
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            ' The first subtitle is built from the employee types selection.
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
End Class
End Namespace
