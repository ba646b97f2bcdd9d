Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports
''' <summary>
''' Base of the Daltedex business reports: the report's filter mode, titles and the processing
''' method that prepares its layout, on top of the registered options of ReportBaseNew.
''' </summary>
Public MustInherit Class DaltedexReportBase
    Inherits ReportBaseNew

    Public Sub New(ByVal pmEFConnStr As String)
        MyBase.New(pmEFConnStr)
    End Sub
    Public Sub New(ByVal pmEFConnStr As String, ByVal SourceParameter As SourceEnum)
        MyBase.New(pmEFConnStr, SourceParameter)
    End Sub
    Public Sub New(ByVal pmDataContext As EntityFramework.DaltedexEntities)
        MyBase.New(pmDataContext)
    End Sub

    ''' <summary>Which filter screen the report takes its criteria from (None where a report names none).</summary>
    Public Overridable ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.None
        End Get
    End Property

    ''' <summary>Reports that offer no other options register none.</summary>
    Public Overrides Sub RegisterOtherOptions()
    End Sub

    ''' <summary>The method that binds and lays out this report before it is compiled.</summary>
    Public MustOverride Function GetProcessMethod() As BaseProcessingMethod

    Public Overrides ReadOnly Property ProcessMethod As BaseProcessingMethod
        Get
            Return GetProcessMethod()
        End Get
    End Property

    Public Overridable ReadOnly Property ReportMainTitle As String
        Get
            Return Nothing
        End Get
    End Property
    Public Overridable ReadOnly Property ReportSubTitle1 As String
        Get
            Return Nothing
        End Get
    End Property
    Public Overridable ReadOnly Property ReportSubTitle2 As String
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>Rows a design-view preview shows at most.</summary>
    Public Overridable ReadOnly Property NumberOfRecordInDesignView As Integer
        Get
            Return 100
        End Get
    End Property

    ''' <summary>First and last dates a report considers; Nothing where the report has no such period.</summary>
    Public Overridable ReadOnly Property ConsideredStartDate As Date?
        Get
            Return Nothing
        End Get
    End Property
    Public Overridable ReadOnly Property ConsideredEndDate As Date?
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>True where a payroll report accumulates the year to date.</summary>
    Public Overridable ReadOnly Property YTDBehavior As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>True where a payroll report lists every pay month between its from and to months.</summary>
    Public Overridable ReadOnly Property ShowPayMonthsInBetween As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Sub ApplyDefaults()
    End Sub

End Class
End Namespace
