Namespace Bayan.Entities.Extensions

    ''' <summary>
    ''' System collection types (SystemCollection.CollectionTypeID) of the employee groupings that
    ''' the back office voucher rules map by.
    ''' </summary>
    Public Enum CollectionTypes As Integer
        Department = 1
        Sector = 2
        SubSector = 3
        SubSubSector = 4
        GOSICard = 5
        Shift = 6
    End Enum

    ''' <summary>
    ''' System collection types (SystemCollection.CollectionTypeID) of the back office voucher
    ''' setup lists.
    ''' </summary>
    Public Enum SystemCollections As Integer
        VouchTypes = 1
        VouchTrans = 2
        SectionNo = 3
        VouchCodes = 4
        VacationRuleType = 5
        CashAllowanceCodes = 6
        DeductionCodes = 7
        VoucherTCodeSource = 8
        ''' <summary>
        ''' The master collections of the statistic voucher rules (PR.HeadCountAndIndemnityVouchers).
        ''' </summary>
        UnitMasterCollection = 9
        EmployeeMasterCollection = 10
        OccupationMasterCollection = 11
        GradeMasterCollection = 12
        EmployeeAccountStatisticSetupCollection = 13
    End Enum

    ''' <summary>
    ''' Shift modes of the attendance setup (AttendanceSetup.ShiftModeCode).
    ''' </summary>
    Public Enum ShiftModeEnum As Integer
        TwoShifts = 2
    End Enum

    ''' <summary>
    ''' The discrepancy types (DiscrepancyTypeID, the numbers of Constants.DiscrepancyTypes) that the
    ''' extra-hours rules are picked by (TK.ExtraHoursAndDiscrepancyRule): a two-shift site keeps only its arrival and departure
    ''' rules; any other site keeps all but the early-arrival rule.
    ''' </summary>
    Public Enum DiscrepancyTypeEnum As Integer
        Arrival = Constants.DiscrepancyTypes.EarlyArrival
        Departure = Constants.DiscrepancyTypes.LateDeparture
        ExtraHoursArrival = Arrival
    End Enum

    ''' <summary>
    ''' The event categories (Constants.EventCategories) under the names the event rules are
    ''' matched by (Views.HR.Event.EventRule.Identifier).
    ''' </summary>
    Public NotInheritable Class EventTypeIdentifiers

        Private Sub New()
        End Sub

        Public Const Birthday_ID As Integer = Constants.EventCategories.Birthday
        Public Const ExpiryDocument_ID As Integer = Constants.EventCategories.DocumentExpiry
        Public Const SocialSecurityNotDeductedEmployee_ID As Integer = Constants.EventCategories.SocialSecurityNotDeducted
        Public Const MedicalInsurance_ID As Integer = Constants.EventCategories.MedicalInsurance
        Public Const EmployeeAge_ID As Integer = Constants.EventCategories.Age
        Public Const EmployeeServiceYears_ID As Integer = Constants.EventCategories.ServiceYears
        Public Const LeaveBalance_ID As Integer = Constants.EventCategories.BalanceExceedingEntitlement
        Public Const PreEmploymentCheckList_ID As Integer = Constants.EventCategories.PreEmploymentChecklist
        Public Const FutureIncrease_ID As Integer = Constants.EventCategories.FutureIncrease
        Public Const PublicHoliday_ID As Integer = Constants.EventCategories.PublicHoliday

    End Class

End Namespace
