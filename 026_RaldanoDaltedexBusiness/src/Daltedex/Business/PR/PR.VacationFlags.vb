Namespace Daltedex.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The adjustment flag of a last-day leave vacation, as the Bayan line's PR names it
        ''' (025 Bayan/Business/PR/PR.VacationFilters.vb).
        ''' </summary>
        Private Const cEmployeeVacationAdjustmentFlagLastDayLeave As String = "L"

    End Class

End Namespace
