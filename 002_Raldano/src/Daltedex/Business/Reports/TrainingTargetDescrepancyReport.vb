' Builds a training target discrepancy report on TrainingBase, with the same constructor
' pass-through as the other training reports. ValidFilters requires cluster, property and session
' values before the report is usable. getDatasource returns a one-element list holding
' GetTrainingTargetDescrepancies. GetTrainingTargets scopes unit-target rows from DataContext to
' one cluster and property. All option-registration overrides return immediately, and
' LoadMasterPage returns False.
Imports System.Collections.Generic
Imports System.Linq
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.Reports
Partial Public Class TrainingTargetDescrepancyReport
    Inherits TrainingBase

    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)

    End Sub

    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            ' The check short-circuits: the first Nothing or empty value among ClusterCode,
            ' PropertyCode and SessionID returns False without testing the rest.
            If String.IsNullOrEmpty(ClusterCode) _
                OrElse String.IsNullOrEmpty(PropertyCode) _
                OrElse String.IsNullOrEmpty(SessionID) Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Overrides Function getDatasource() As List(Of IEnumerable)
        ' Only one data set is added, so index 0 of the returned list is the discrepancy data and
        ' there is no second entry.
        Dim _Datasource As New List(Of IEnumerable)
        _Datasource.Add(GetTrainingTargetDescrepancies())
        Return _Datasource
    End Function

    Private Function GetTrainingTargets(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.TRUnitTarget)
        Dim _PrstUnitTargets As New TRUnitTargetPrst(DataContext)
        ' The lambda compares against the method's arguments, which hide the class properties of
        ' the same names. The resulting query stays deferred until enumerated.
        Return _PrstUnitTargets.GetAll.Where(Function(T) T.ClusterCode = ClusterCode _
                                                AndAlso T.PropertyCode = PropertyCode)
    End Function

    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Nothing
    End Function

    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get

        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides Sub RegisterDateOptions()
        Return
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        Return
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        Return
    End Sub

    Public Overrides Sub RegisterOptions()
        Return
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        Return
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Return
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        Return
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        Return
    End Sub
End Class
End Namespace
