''' <summary>
''' Represent Core Report Parameters
''' </summary>
<Serializable>
Public Class ReportFilter

    Public Property UserID As Integer
    Public Property CompanyCode As String
    Public Property PropertyCode As String
    Public Property GMTOffset As Integer
    Public Property HideZeros As Boolean
    Public Property PayrollMonth As String

    ''' <summary>
    ''' Nullable, so a report can leave either end of the date range open.
    ''' </summary>
    Public Property DateFrom As Nullable(Of Date)
    Public Property DateTo As Nullable(Of Date)
    ''' <summary>
    ''' Holds combined flags; test a flag with And to see whether that selection list applies.
    ''' </summary>
    Public Property MultiSelectionArrays As MultiSelectionArrays

End Class
