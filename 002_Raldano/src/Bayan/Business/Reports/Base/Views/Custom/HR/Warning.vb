' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/HR/Warning.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports.Views.Custom.HR
    ''' <summary>
    ''' Plain holder with no logic: every property keeps whatever the caller assigns.
    ''' </summary>
    Public Class Warning

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String


        Public Property WarningDate As Date
        Public Property WarningTypeCode As String
        Public Property WarningTypeName As String
        Public Property WarningTypeNameAlternate As String
        Public Property WarningReasonCode As String
        Public Property WarningReasonName As String
        Public Property WarningReasonNameAlternate As String

        ''' <summary>
        ''' Nullable, so a row with no request holds Nothing rather than zero.
        ''' </summary>
        Public Property WFRequestID As Integer?
        Public Property RequestByPropertyCode As String
        Public Property RequestedByEmployeeNumber As String


        Public Property WarningDocumentType As String
        ''' <summary>
        ''' Stays Nothing until assigned, and nothing here checks it against the separate
        ''' WarningDocumentType string.
        ''' </summary>
        Public Property WarningDocument As Byte()

        Public Property WarningDescription As String
    End Class
End Namespace
