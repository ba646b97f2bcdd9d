Namespace Daltedex.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The movement types as ApplyEmployeeMovements (PR.13) reads them from a movement detail's
        ''' MovementTypeID. The numbers follow the Bayan line's movement types for the same kinds
        ''' (unit 2, occupation 3, grade 4, allowance 6, marital state 7, ticket 8, bonus 9, service
        ''' charge 10); the two kinds Bayan has no number for come after them.
        ''' </summary>
        Private Enum MovementTypes As Integer
            UnitMovements = 2
            OccupationMovements = 3
            GradeMovements = 4
            AllowanceMovements = 6
            MaritalStateMovements = 7
            TicketMovements = 8
            BonusMovements = 9
            ServiceChargeMovements = 10
            EmployeeTypeMovements = 11
            OvertimeMovements = 12
        End Enum

    End Class

End Namespace
