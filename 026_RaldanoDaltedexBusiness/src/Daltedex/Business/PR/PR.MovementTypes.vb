Namespace Daltedex.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The movement types as ApplyEmployeeMovements (PR.VacationsAndMovements) reads them from a movement detail's
        ''' MovementTypeID. The numbers are the Bayan line's movement type numbers for the same kinds
        ''' (Constants.MovementTypeEnum: AdminUnitChange 2 ... OvertimeEligibilityChange 11).
        ''' </summary>
        Private Enum MovementTypes As Integer
            UnitMovements = 2
            OccupationMovements = 3
            GradeMovements = 4
            EmployeeTypeMovements = 5
            AllowanceMovements = 6
            MaritalStateMovements = 7
            TicketMovements = 8
            BonusMovements = 9
            ServiceChargeMovements = 10
            OvertimeMovements = 11
        End Enum

    End Class

End Namespace
