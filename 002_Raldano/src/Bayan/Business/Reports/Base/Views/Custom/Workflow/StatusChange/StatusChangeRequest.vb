' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/StatusChange/StatusChangeRequest.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Workflow.StatusChange
    ''' <summary>
    ''' Keeps before and after values side by side, with Old and New suffixes on matching
    ''' properties, so each changed item is read from a pair such as GradeCodeOld and GradeCodeNew.
    ''' </summary>
    Public Class StatusChangeRequest
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestID As Integer
        Public Property EmployeeNumber As String
        ''' <summary>
        ''' MovmentDate and LastIncreaseDate are the only Nullable value types in this class; every
        ''' other unset property reads as zero, False or Nothing.
        ''' </summary>
        Public Property MovmentDate As Nullable(Of DateTime)
        Public Property Description As String
        ''' <summary>
        ''' Unit IDs are plain Integers, so an unset level reads as zero; the three levels repeat
        ''' the same ID, name and alternate-name layout for Old and New.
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
        ''' The New occupation properties are spelled Occupatation, unlike the Old ones, so any code
        ''' that maps them by name must use these exact spellings.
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
        ''' There is no New salary property, only BasicSalaryOld and SalaryChangeAmount, and nothing
        ''' here computes a new salary from them.
        ''' </summary>
        Public Property BasicSalaryOld As Decimal
        Public Property SalaryChangeAmount As Decimal
        Public Property LastIncreaseDate As Nullable(Of DateTime)

        Public Property ContractMaritalStatusCodeOld As String
        Public Property ContractMaritalStatusNameOld As String
        Public Property ContractMaritalStatusNameAlternateOld As String
        Public Property ContractMaritalStatusCodeNew As String
        Public Property ContractMaritalStatusNameNew As String
        Public Property ContractMaritalStatusNameAlternateNew As String

        ''' <summary>
        ''' Booleans default to False, so an unfilled pair reads False on both sides.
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

        ''' <summary>
        ''' Overtime eligibility is a String pair, unlike the Boolean bonus pair, so this class does
        ''' not fix its allowed values.
        ''' </summary>
        Public Property OverTimeEligibilityOld As String
        Public Property OverTimeEligibilityNew As String

        ''' <summary>
        ''' Each service charge side has a type string and a Decimal value, and this class does not
        ''' relate the value to the type.
        ''' </summary>
        Public Property ServiceChargeTypeOld As String
        Public Property ServiceChargeValueOld As Decimal
        Public Property ServiceChargeTypeNew As String
        Public Property ServiceChargeValueNew As Decimal

    End Class
End Namespace
