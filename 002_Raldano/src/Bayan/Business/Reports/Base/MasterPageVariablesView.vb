' Bayan copy of the Daltedex report file Daltedex/Business/Reports/MasterPageVariablesView.vb (the sibling line's report base), in the Bayan types.
Imports System.Drawing

Namespace Bayan.Business.Reports
Public Class MasterPageVariablesView
    ''' <summary>
    ''' Every header value is Nothing until a caller sets it, the logo included.
    ''' </summary>
    Public Property ReportLogoVariable() As Image
    Public Property CompanyNameVariable() As String
    Public Property PropertyNameVariable() As String
    Public Property UserNameVariable() As String
End Class
End Namespace
