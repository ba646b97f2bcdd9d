' Daltedex copy of the Bayan report file Bayan/Business/Reports/ReportGroupGroupTab.vb (the sibling line's report), in the Daltedex types.
Imports Raldano.Daltedex.Business.Reports.ReportProcessingMethod
Imports Stimulsoft.Base.Drawing.StiTextHorAlignment


Namespace Daltedex.Business.Reports
''' <summary>
''' A group tab on the group code column: each row shows the group name, is sorted by the group code
''' and is laid out unrotated and left-aligned, whatever options are passed in.
''' </summary>
Public Class ReportGroupGroupTab
    Inherits UsedGroupTab

    Public Sub New(ByVal _TabTitle As String, ByVal _TotalTabTitle As String)
        MyBase.New(_TabTitle, _TotalTabTitle, True, False)
    End Sub

    Public Overrides ReadOnly Property FieldType() As FieldType
        Get
            Return FieldType.GroupCode
        End Get
    End Property

    Public Overrides Function GetDispalyValueField() As FieldName
        Return FieldName.GroupName
    End Function

    ''' <summary>
    ''' SortOrder is ignored, so every sort option returns the enum name as text, "GroupCode".
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Return FieldType.GroupCode.ToString()
    End Function

    Public Overrides ReadOnly Property Angle() As System.Nullable(Of Integer)
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Left is the imported StiTextHorAlignment member, so the tab's text is left-aligned.
    ''' </summary>
    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return Left
    End Function
End Class
End Namespace
