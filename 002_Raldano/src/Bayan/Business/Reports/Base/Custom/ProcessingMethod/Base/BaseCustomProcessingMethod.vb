' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Custom/ProcessingMethod/Base/BaseCustomProcessingMethod.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.Custom.ProcessingMethod.Base
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Stimulsoft.Report

Namespace Bayan.Business.Reports.Custom.ProcessingMethod.Base


    Public MustInherit Class BaseCustomProcessingMethod
        Inherits BaseProcessingMethod

#Region "Const"
        ''' <summary>
        ''' Selects which name pattern GetCrossTabComponent builds for a row number: the row field,
        ''' its title cell or its total cell.
        ''' </summary>
        Public Enum CrossTabComponentType

            CrossTabRow = 1

            CrossTabTitleRow = 2

            CrossTabRowTotal = 3



        End Enum
#End Region

        ''' <summary>
        ''' Configured admin-unit level names keyed by level number. Readers check ContainsKey
        ''' before indexing, so levels may be absent.
        ''' </summary>
        Public AdminUnitsLevelName As Dictionary(Of Int32, AdminUnitsLevelNameView)
        Public UseMultiCurrencyFlag As Boolean


#Region "Override"
        ''' <summary>
        ''' Empty hooks for subclasses. Because they are declared Shadows, a call made through a
        ''' BaseProcessingMethod reference does not reach them.
        ''' </summary>
        Public Overridable Shadows Sub SetCorssTabComponents()
        End Sub
        Public Overridable Shadows Sub SetComponents()
        End Sub
        ''' <summary>
        ''' Binds the report and the main data source name. For cross-tab reports it tries
        ''' Cross_Tab1 and then CrossTab1, storing the one found in CorssTabID, the prefix of every
        ''' component name built later, and throws NotImplementedException if neither exists.
        ''' Component setup runs before Compile so that the generated expressions are part of the
        ''' compiled report.
        ''' </summary>
        Public Shadows Sub Complie(ByRef _Report As StiReport, ByRef MainDataSourceNameParameter As String)

            Report = _Report
            MainDataSourceName = MainDataSourceNameParameter
            If ReportType = ReportTypeEnum.CrossTab Then
                If Not Report.GetComponentByName("Cross_Tab1") Is Nothing Then
                    CorssTabID = "Cross_Tab1"

                ElseIf Not Report.GetComponentByName("CrossTab1") Is Nothing Then
                    CorssTabID = "CrossTab1"

                Else
                    Throw New NotImplementedException
                End If

                SetCorssTabComponents()
            End If
            Report.Compile()


        End Sub

#End Region
    End Class

    ''' <summary>
    ''' Describes one cross-tab row source. FieldType is the GroupBy value a condition tests,
    ''' FieldValue and FieldName give the value and display columns, and FieldNameAlternate is used
    ''' when UseAlternateNames is set.
    ''' </summary>
    Public MustInherit Class BaseCrossTabComponent

        Public MustOverride ReadOnly Property UseAlternateNames As Boolean
        Public MustOverride ReadOnly Property FieldType As CrossTabConstants.FieldType
        Public MustOverride ReadOnly Property FieldValue As CrossTabConstants.FieldName
        Public MustOverride ReadOnly Property FieldName As CrossTabConstants.FieldName
        Public MustOverride ReadOnly Property FieldNameAlternate As CrossTabConstants.FieldName
        Public MustOverride ReadOnly Property GetHorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
    End Class

    Public MustInherit Class BaseGroupCrossTabComponent

        Inherits BaseCrossTabComponent


        ''' <summary>
        ''' Nothing means the tab is selected by a GroupBy test. A name here makes the conditions
        ''' test that variable for True instead.
        ''' </summary>
        Public Overridable ReadOnly Property UsedVeriable As String
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Nothing means no explicit angle is given.
        ''' </summary>
        Public Overridable ReadOnly Property Angle As Nullable(Of Int32)
            Get
                Return Nothing
            End Get
        End Property

    End Class

    Public MustInherit Class UsedGroupTab
        Inherits BaseGroupCrossTabComponent


        Public Property TabTitle As String
        Public Property TotalTabTitle As String

        ''' <summary>
        ''' Read-only outside the class and set once, through its backing field, in the constructor.
        ''' </summary>
        Public ReadOnly Property ShowTotal As Boolean

        Public Sub New(_TabTitle As String, _TotalTabTitle As String, _ShowCrossTabRowTotal As Boolean)

            TabTitle = _TabTitle
            TotalTabTitle = _TotalTabTitle
            _ShowTotal = _ShowCrossTabRowTotal

        End Sub
    End Class
    Public MustInherit Class GroupTab
        Inherits BaseGroupCrossTabComponent


        Public Property TabTitle As String
        Public Property TotalTabTitle As String

        Public ReadOnly Property ShowTotal As Boolean

        Public Sub New(_TabTitle As String, _TotalTabTitle As String, _ShowCrossTabRowTotal As Boolean)

            TabTitle = _TabTitle
            TotalTabTitle = _TotalTabTitle
            _ShowTotal = _ShowCrossTabRowTotal

        End Sub
    End Class
    ''' <summary>
    ''' Has no UsedVeriable property, which is why code that reads tabs of mixed kinds checks for
    ''' the property before using it.
    ''' </summary>
    Public MustInherit Class GroupDetailTab

        Inherits BaseCrossTabComponent
    
        Public Property TabSummaryTitle As String
        Public Property TabDetailTitle As String
        Public Property TotalTabTitle As String

        Public Sub New(_TabSummaryTitle As String, _TabDetailTitle As String, _TotalTabTitle As String)

            TabSummaryTitle = _TabSummaryTitle
            TabDetailTitle = _TabDetailTitle
            TotalTabTitle = _TotalTabTitle

        End Sub
    End Class
    Public MustInherit Class DetailTab
        Inherits BaseCrossTabComponent
        Public Overridable Property FormatType As ReportProcessingMethod.FormatCellTypeEnum
        Public Overridable Property FormatString As String


        Public Property TabTitle As String

        Public MustOverride ReadOnly Property HaveFormatString() As Boolean

        Public Sub New(_TabTitle As String)
            TabTitle = _TabTitle

        End Sub


    End Class
End Namespace
