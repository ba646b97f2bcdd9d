' Describes one numbered signature slot on a report for a property, identified by report index and
' signature number. It names the signing property, occupation, unit or employee, plus a header
' text.
Namespace Daltedex.Entities
Public Class ReportSignature
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property ReportIndex As Integer
    Public Property SignatureNumber As Integer
    Public Property SignaturePropertyCode As String
    Public Property SignatureOccupationCode As String
    Public Property SignatureUnitID As Integer?
    Public Property SignatureEmployeeNumber As String
    Public Property SignatureHeader As String
    Public Overridable Property SignatureAdminUnit As AdminUnit
    Public Overridable Property SignatureEmployee As Employee
    Public Overridable Property SignatureOccupation As Occupation
    ''' <summary>
    ''' [Property] and SignatureProperty are separate references with separate code fields, so the
    ''' signature can name a different property from the one owning the row.
    ''' </summary>
    Public Overridable Property [Property] As [Property]
    Public Overridable Property SignatureProperty As [Property]
End Class
End Namespace
