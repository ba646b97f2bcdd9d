' Adds Stimulsoft report templates on top of the report base. Each subclass supplies its template
' as raw bytes through ReportFile. A subclass may also supply a master report by overriding
' HaveMaster and MasterReportFile. The constructors only pass through to ReportsBase.
Imports Raldano.Bayan.EntityFramework

Namespace StimulsoftFactory


    Public MustInherit Class StimulsoftReportFactoryBase
        Inherits ReportsBase


        Public MustOverride ReadOnly Property ReportFile As Byte()

#Region "Multiple Reports Support"

        Public Sub New(pmEFConnStr As String)
            MyBase.New(pmEFConnStr)
        End Sub

        Public Sub New(pmDataContext As BayanEntities)
            MyBase.New(pmDataContext)
        End Sub

        ''' <summary>
        ''' Defaults to False, matching the default MasterReportFile of Nothing, so a subclass
        ''' should override both together.
        ''' </summary>
        Public Overridable ReadOnly Property HaveMaster As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overridable ReadOnly Property MasterReportFile As Byte()
            Get
                Return Nothing
            End Get
        End Property

#End Region
    End Class

End Namespace
