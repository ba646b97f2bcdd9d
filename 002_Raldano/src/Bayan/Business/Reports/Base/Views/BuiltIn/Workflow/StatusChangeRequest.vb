' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/StatusChangeRequest.vb (the sibling line's report base), in the Bayan types.
Imports System
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Resources
Imports EN = Raldano.Bayan.Entities
Imports S = System

Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow
    ''' <summary>
    ''' Each changeable attribute appears as an Old/New pair so one row can show the values before
    ''' and after the change. The pairs are independent properties, and nothing in this class checks
    ''' that a New value differs from its Old value.
    ''' </summary>
    Public Class StatusChangeRequest
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestID As Integer
        Public Property EmployeeNumber As String
        ''' <summary>
        ''' S is an import alias for System, so this is the same System.DateTime? type as
        ''' LastIncreaseDate, and Nothing means no date is set.
        ''' </summary>
        Public Property MovmentDate As S.DateTime?
        Public Property Description As String
        ''' <summary>
        ''' Unit IDs are plain Integer, so a level that is never filled reads 0 rather than Nothing,
        ''' and this field alone cannot tell an unset level from an ID of 0.
        ''' </summary>
        Public Property Level1UnitIDOld As Integer
        Public Property Level1UnitNameOld As String
        Public Property Level1UnitNameAlternateOld As String
        Public Property Level1UnitIDNew As Integer
        Public Property Level1UnitNameNew As String
        Public Property Level1UnitNameAlternateNew As String
        Public Property Level2UnitIDOld As Integer
        Public Property Level2UnitNameOld As String
        Public Property Level2UnitNameAlternateOld As String
        Public Property Level2UnitIDNew As Integer
        Public Property Level2UnitNameNew As String
        Public Property Level2UnitNameAlternateNew As String
        Public Property Level3UnitIDOld As Integer
        Public Property Level3UnitNameOld As String
        Public Property Level3UnitNameAlternateOld As String
        Public Property Level3UnitIDNew As Integer
        Public Property Level3UnitNameNew As String
        Public Property Level3UnitNameAlternateNew As String
        Public Property OccupationCodeOld As String
        Public Property OccupationNameOld As String
        Public Property OccupationNameAlternateOld As String
        ''' <summary>
        ''' The New occupation properties use the stem Occupatation while the Old ones use
        ''' Occupation, so any code or report field that refers to them must use each spelling
        ''' exactly.
        ''' </summary>
        Public Property OccupatationCodeNew As String
        Public Property OccupatationNameNew As String
        Public Property OccupatationNameAlternateNew As String
        Public Property GradeCodeOld As String
        Public Property GradeNameOld As String
        Public Property GradeNameAlternateOld As String
        Public Property GradeCodeNew As String
        Public Property GradeNameNew As String
        Public Property GradeNameAlternateNew As String
        ''' <summary>
        ''' Only the old basic salary and a change amount are carried here; no property holds the
        ''' new basic salary.
        ''' </summary>
        Public Property BasicSalaryOld As Decimal
        Public Property SalaryChangeAmount As Decimal
        Public Property LastIncreaseDate As System.DateTime?
        Public Property ContractMaritalStatusCodeOld As String
        Public Property ContractMaritalStatusNameOld As String
        Public Property ContractMaritalStatusNameAlternateOld As String
        Public Property ContractMaritalStatusCodeNew As String
        Public Property ContractMaritalStatusNameNew As String
        Public Property ContractMaritalStatusNameAlternateNew As String
        ''' <summary>
        ''' Bonus eligibility is Boolean and reads False when unset, whereas overtime eligibility
        ''' further down is held as a String on both sides.
        ''' </summary>
        Public Property EligibleForBonusOld As Boolean
        Public Property EligibleForBonusNew As Boolean
        Public Property TicketClassCodeOld As String
        Public Property TicketClassNameOld As String
        Public Property TicketClassNameAlternateOld As String
        Public Property TicketClassCodeNew As String
        Public Property TicketClassNameNew As String
        Public Property TicketClassNameAlternateNew As String
        Public Property TicketSectorCodeOld As String
        Public Property TicketSectorNameOld As String
        Public Property TicketSectorNameAlternateOld As String
        Public Property TicketSectorCodeNew As String
        Public Property TicketSectorNameNew As String
        Public Property TicketSectorNameAlternateNew As String
        Public Property OverTimeEligibilityOld As String
        Public Property OverTimeEligibilityNew As String
        ''' <summary>
        ''' Service charge is split into a String type and a Decimal value on each side, so each
        ''' value should be read together with its type.
        ''' </summary>
        Public Property ServiceChargeTypeOld As String
        Public Property ServiceChargeValueOld As Decimal
        Public Property ServiceChargeTypeNew As String
        Public Property ServiceChargeValueNew As Decimal
    End Class
End Namespace
