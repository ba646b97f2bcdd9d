Namespace Daltedex.Entities
''' <summary>
''' The residency identifiers of an employee (Employee.Resident), read by the casual sheet of PR.CasualSheetsAndCityLedger: the
''' national (Nafees), iqama and border numbers. No store table holds them, so
''' they are kept in memory; an employee without them has no Resident.
''' </summary>
Public Class Resident
    Public Property NationalID As String
    Public Property IqamaID As String
    Public Property BorderID As String
End Class
End Namespace
