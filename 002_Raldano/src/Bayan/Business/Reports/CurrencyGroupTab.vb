' Describes a cross-tab tab grouped by currency. It displays the currency name, aligns text left
' and maps sorting options to currency columns.
Imports Raldano.Bayan.Business.Reports.ReportProcessingMethod
Imports Stimulsoft.Base.Drawing.StiTextHorAlignment


Namespace Bayan.Business.Reports
Public Class CurrencyGroupTab
    Inherits UsedGroupTab

    Public Sub New(ByVal _TabTitle As String, ByVal _TotalTabTitle As String, ByVal _UsedParameter As Boolean, ByVal _ShowTotal As Boolean)
        MyBase.New(_TabTitle, _TotalTabTitle, _UsedParameter, _ShowTotal)
    End Sub

    Public Overrides ReadOnly Property FieldType() As FieldType
        Get
            Return FieldType.Currency
        End Get
    End Property

    ''' <summary>
    ''' The tab groups by currency but shows the currency's name.
    ''' </summary>
    Public Overrides Function GetDispalyValueField() As FieldName
        Return FieldName.CurrencyName
    End Function

    ''' <summary>
    ''' Both code options return CurrencyCode, so the sort direction is not expressed by this
    ''' method.
    ''' </summary>
    Public Overrides Function GetFieldNameSortOrder(ByVal SortOrder As GroupBySortingOptions) As String
        Select Case SortOrder
            Case GroupBySortingOptions.CodeAscending, GroupBySortingOptions.CodeDescending
                Return FieldName.CurrencyCode.ToString()

            Case GroupBySortingOptions.NameAscending
                Return FieldName.CurrencyName.ToString()

            ' Any other option gives Nothing, meaning no sort
            ' column.
            Case Else
                Return Nothing
        End Select
    End Function

    Public Overrides Function GetHorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Return Left
    End Function
End Class
End Namespace
