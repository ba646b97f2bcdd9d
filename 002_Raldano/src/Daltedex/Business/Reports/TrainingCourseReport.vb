' Builds a training-course report on top of TrainingBase. The constructor passes the connection
' string and source straight to the base. ValidFilters makes the report depend on cluster,
' property and session values being present. getDatasource wraps the result of GetTrainingCourses
' in a one-element list, and GetTRCourseCalender narrows the course calendar rows read through
' DataContext to one cluster and property. Every option-registration override returns at once, so
' this report registers no options, and LoadMasterPage returns True.
Imports System.Collections.Generic
Imports System.Linq
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.Reports
Partial Public Class TrainingCourseReport
    Inherits TrainingBase

    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)

    End Sub

    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            ' Any one of the three being Nothing or empty makes the filters invalid. For example,
            ' cluster and property set but an empty SessionID gives False.
            If String.IsNullOrEmpty(ClusterCode) _
                OrElse String.IsNullOrEmpty(PropertyCode) _
                OrElse String.IsNullOrEmpty(SessionID) Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Overrides Function getDatasource() As List(Of IEnumerable)
        ' The list always holds exactly one entry, so a consumer reading by position finds the
        ' course data at index 0.
        Dim _Datasource As New List(Of IEnumerable)
        _Datasource.Add(GetTrainingCourses())
        Return _Datasource
    End Function

    Private Function GetTRCourseCalender(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.TRCourseCalendar)
        Dim _PrstTRCourseCalendar As New TRCourseCalendarPrst(DataContext)
        ' The parameters shadow the class's ClusterCode and PropertyCode, so the filter uses the
        ' passed arguments. The Where is composed onto an IQueryable and runs only when the result
        ' is enumerated.
        Return _PrstTRCourseCalendar.GetAll.Where(Function(C) C.ClusterCode = ClusterCode _
                                            AndAlso C.PropertyCode = PropertyCode)
    End Function

    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            Return True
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
