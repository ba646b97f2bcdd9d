' Holds the row heights for header, group, data and total cells, and the report component style
' names for one size variant, which the constructor picks from the ReportStyle it is given.
' GetDefualt builds an instance with default heights. The ApplyStyle overloads copy the height for
' a cell kind onto a Stimulsoft band, panel or any other control. The Object overload also sets
' the style name. Heights come from the CellSizeObject argument, while style names come from the
' instance the method is called on, so the two can differ.
Imports Raldano.Daltedex.Reports
Imports Stimulsoft.Report.Components
Namespace Daltedex.Business.Reports
Public Class CellSize
    Public Enum CellTypeEnum
        Header = 1
        Group = 2
        Data = 3
        Total = 4
    End Enum
#Region "Style Names"
    ''' <summary>
    ''' The {0} placeholder is filled with the group index in ApplyStyle, so GroupIndex 2 gives
    ''' "DataBandLevel2Group".
    ''' </summary>
    Public Const GroupLevelColorStyle As String = "DataBandLevel{0}Group"
    Public Const HeaderColorStyle As String = "DataBandHeader"
    Public Const DataCellColorStyle As String = "DataBandCell"
    Public Const TotalColorStyle As String = "TotalColumn"

    Public Const GroupLevelSmallColorStyle As String = "DataBandLevel{0}Group-Small"
    Public Const HeaderSmallColorStyle As String = "DataBandHeader-Small"
    Public Const DataCellSmallColorStyle As String = "DataBandCell-Small"
    Public Const TotalSmallColorStyle As String = "TotalColumn-Small"

    Public Const GroupLevelXSmallColorStyle As String = "DataBandLevel{0}Group-XSmall"
    Public Const HeaderXSmallColorStyle As String = "DataBandHeader-XSmall"
    Public Const DataCellXSmallColorStyle As String = "DataBandCell-XSmall"
    Public Const TotalXSmallColorStyle As String = "TotalColumn-XSmall"
#End Region

    ''' <summary>
    ''' GetDefualt does not set Width, so it stays 0 unless a caller assigns it.
    ''' </summary>
    Public Property Width As Decimal
    Public Property HeaderHeight As Decimal
    Public Property GroupHeight As Decimal
    Public Property DataHeight As Decimal
    Public Property TotalHeight As Decimal
    Private Property _ReportStyle As ReportStyle
    ''' <summary>
    ''' These stay Nothing when the ReportStyle matches none of the three cases in
    ''' FillComponentStyle, because it has no Case Else.
    ''' </summary>
    Public GroupLevelComponentStyle As String = Nothing
    Public HeaderComponentStyle As String = Nothing
    Public DataCellComponentStyle As String = Nothing
    Public TotalComponentStyle As String = Nothing
    ''' <summary>
    ''' Header rows get 0.7 and the other three kinds get 0.6.
    ''' </summary>
    Public Shared Function GetDefualt(ReportStyle As ReportStyle) As CellSize
        Dim _CellSize As New CellSize(ReportStyle)
        With _CellSize
            .HeaderHeight = 0.7D
            .DataHeight = 0.6D
            .GroupHeight = 0.6D
            .TotalHeight = 0.6D
        End With
        Return _CellSize
    End Function
    Public Sub New(ReportStyle As ReportStyle)
        _ReportStyle = ReportStyle
        ' This must follow the assignment above, because FillComponentStyle selects on
        ' _ReportStyle.
        FillComponentStyle()
    End Sub
    Private Sub FillComponentStyle()
        Select Case _ReportStyle
            Case ReportStyle.Regular
                GroupLevelComponentStyle = GroupLevelColorStyle
                HeaderComponentStyle = HeaderColorStyle
                DataCellComponentStyle = DataCellColorStyle
                TotalComponentStyle = TotalColorStyle
            Case ReportStyle.Small
                GroupLevelComponentStyle = GroupLevelSmallColorStyle
                HeaderComponentStyle = HeaderSmallColorStyle
                DataCellComponentStyle = DataCellSmallColorStyle
                TotalComponentStyle = TotalSmallColorStyle
            Case ReportStyle.XSmall
                GroupLevelComponentStyle = GroupLevelXSmallColorStyle
                HeaderComponentStyle = HeaderXSmallColorStyle
                DataCellComponentStyle = DataCellXSmallColorStyle
                TotalComponentStyle = TotalXSmallColorStyle
        End Select
    End Sub
    ''' <summary>
    ''' Only the height is set here. A CellType outside the four enum values matches no case and
    ''' leaves Control.Height unchanged.
    ''' </summary>
    Public Sub ApplyStyle(ByRef CellSizeObject As CellSize, ByRef Control As StiGroupHeaderBand, CellType As CellTypeEnum)
        Select Case CellType
            Case CellTypeEnum.Header
                Control.Height = CellSizeObject.HeaderHeight
            Case CellTypeEnum.Group
                Control.Height = CellSizeObject.GroupHeight
            Case CellTypeEnum.Data
                Control.Height = CellSizeObject.DataHeight
            Case CellTypeEnum.Total
                Control.Height = CellSizeObject.TotalHeight
        End Select
    End Sub
    Public Sub ApplyStyle(ByRef CellSizeObject As CellSize, ByRef Control As StiPanel, CellType As CellTypeEnum)
        Select Case CellType
            Case CellTypeEnum.Header
                Control.Height = CellSizeObject.HeaderHeight
            Case CellTypeEnum.Group
                Control.Height = CellSizeObject.GroupHeight
            Case CellTypeEnum.Data
                Control.Height = CellSizeObject.DataHeight
            Case CellTypeEnum.Total
                Control.Height = CellSizeObject.TotalHeight
        End Select
    End Sub
    ''' <summary>
    ''' Control is typed Object, so ComponentStyle and Height are resolved by late binding at run
    ''' time. A control without those members fails only when the call is made. GroupIndex defaults
    ''' to Nothing, which is 0 for an Integer.
    ''' </summary>
    Public Sub ApplyStyle(ByRef CellSizeObject As CellSize, ByRef Control As Object, Optional CellType As CellTypeEnum = CellTypeEnum.Data, Optional ByVal GroupIndex As Integer = Nothing)
        Select Case CellType
            Case CellTypeEnum.Header
                Control.ComponentStyle = HeaderComponentStyle
                Control.Height = CellSizeObject.HeaderHeight

            Case CellTypeEnum.Group
                ' With the Regular style and GroupIndex 3, the result is "DataBandLevel3Group". If
                ' the GroupIndex argument is omitted, the result is "DataBandLevel0Group".
                Control.ComponentStyle = String.Format(GroupLevelComponentStyle, GroupIndex)
                Control.Height = CellSizeObject.GroupHeight

            Case CellTypeEnum.Data
                Control.ComponentStyle = DataCellComponentStyle
                Control.Height = CellSizeObject.DataHeight

            Case CellTypeEnum.Total
                Control.ComponentStyle = TotalComponentStyle
                Control.Height = CellSizeObject.TotalHeight

        End Select
    End Sub
End Class
End Namespace
