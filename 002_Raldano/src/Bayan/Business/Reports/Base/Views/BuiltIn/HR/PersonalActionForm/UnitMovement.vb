' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/HR/PersonalActionForm/UnitMovement.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.HR.PersonalActionForm


    ''' <summary>
    ''' One unit move of an employee, holding both the previous and the new unit as ID, code, name
    ''' and alternate name, so both sides of the move can be printed from a single row together with
    ''' the reference number, reason and date.
    ''' </summary>
    Public Class UnitMovement

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property PreviousUnitID As Integer
        Public Property PreviousUnitCode As String
        Public Property PreviousUnitName As String
        Public Property PreviousUnitNameAlternate As String
        Public Property NewUnitID As Integer
        Public Property NewUnitCode As String
        Public Property NewUnitName As String
        Public Property NewUnitNameAlternate As String
        Public Property ReferanceNumber As String
        Public Property MovementReasonCode As String
        Public Property MovementReasonName As String
        Public Property MovementReasonNameAlternate As String
        Public Property MovementDate As Date


    End Class


End Namespace
