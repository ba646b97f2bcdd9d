' Abstract base for reports. Each subclass reads Filter, reports through ValidFilters whether
' required parameters are present, and returns its data from getDatasource. Both constructors
' create an empty ReportFilter, so Filter is never Nothing right after construction.
Imports Raldano.Bayan.EntityFramework

Public MustInherit Class ReportsBase
    Inherits BusinessManagerBase

#Region "Properties"
    Public Property Filter As ReportFilter

#End Region

#Region "Validations"
    ''' <summary>
    ''' should return false if some required parameters is missing
    ''' </summary>
    Public MustOverride ReadOnly Property ValidFilters() As Boolean
#End Region

    ''' <summary>
    ''' Each element of the returned list is a separate data sequence.
    ''' </summary>
    Public MustOverride Function getDatasource() As List(Of IEnumerable)

#Region "Initializers"
    Public Sub New(ByVal pmEFConnStr As String)
        MyBase.New(pmEFConnStr)
        Filter = New ReportFilter()
    End Sub
#End Region

    Public Sub New(ByVal pmDataContext As BayanEntities)
        MyBase.New(pmDataContext)
        Filter = New ReportFilter()
    End Sub

End Class
