Namespace Bayan.Entities
''' <summary>
''' Enums over the rows of fixed lookup tables, named as the business code reads them.
''' </summary>
Public Class DBEnums
    ''' <summary>
    ''' MovementType IDs (EmployeeMovementDetail.MovementTypeID), the values of
    ''' Constants.MovementTypeEnum. GradeOrder is none of the eleven movement types.
    ''' </summary>
    Public Enum EmployeeMovementType As Integer
        Increase = 1
        Unit = 2
        Occupation = 3
        Grade = 4
        Allowances = 6
        ContractMaritalStatus = 7
        TicketEntitlement = 8
        BonusEligiblity = 9
        ServiceCharge = 10
        GradeOrder = 12
    End Enum
End Class
End Namespace
