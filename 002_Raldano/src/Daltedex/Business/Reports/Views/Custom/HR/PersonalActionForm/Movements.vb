' Daltedex copy of the Bayan report file Bayan/Business/Reports/Views/Custom/HR/PersonalActionForm/Movements.vb (the sibling line's report), in the Daltedex types.
' Personnel action form rows besides UnitMovement (Base/Views/Custom/HR/PersonalActionForm/UnitMovement.vb), laid out like it.
Namespace Daltedex.Business.Reports.Views.Custom.HR.PersonalActionForm

    ''' <summary>
    ''' One grade change of an employee: the previous and new grade side by side.
    ''' </summary>
    Public Class GradeMovement

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property PreviousGradeCode As String
        Public Property PreviousGradeName As String
        Public Property PreviousGradeNameAlternate As String
        Public Property NewGradeCode As String
        Public Property NewGradeName As String
        Public Property NewGradeNameAlternate As String
        Public Property ReferanceNumber As String
        Public Property MovementReasonCode As String
        Public Property MovementReasonName As String
        Public Property MovementReasonNameAlternate As String
        Public Property MovementDate As Date

    End Class

    ''' <summary>
    ''' One occupation change of an employee: the previous and new occupation side by side.
    ''' </summary>
    Public Class OccupationMovement

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property PreviousOccupationCode As String
        Public Property PreviousOccupationName As String
        Public Property PreviousOccupationNameAlternate As String
        Public Property NewOccupationCode As String
        Public Property NewOccupationName As String
        Public Property NewOccupationNameAlternate As String
        Public Property ReferanceNumber As String
        Public Property MovementReasonCode As String
        Public Property MovementReasonName As String
        Public Property MovementReasonNameAlternate As String
        Public Property MovementDate As Date

    End Class

    ''' <summary>
    ''' One basic salary increase of an employee: the previous salary, the increase and the new salary.
    ''' </summary>
    Public Class SalaryMovement

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property PreviousSalary As Decimal
        Public Property IncreaseAmount As Decimal
        Public Property NewSalary As Decimal
        Public Property ReferanceNumber As String
        Public Property MovementReasonCode As String
        Public Property MovementReasonName As String
        Public Property MovementReasonNameAlternate As String
        Public Property MovementDate As Date

    End Class

    ''' <summary>
    ''' A termination reason of the cluster and property, listed on the form.
    ''' </summary>
    Public Class TerminationReason

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property TerminationReasonCode As String
        Public Property TerminationReasonName As String
        Public Property TerminationReasonNameAlternate As String

    End Class

End Namespace
