' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/HR/PersonalActionForm/UnitMovement.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports.Views.Custom.HR.PersonalActionForm
    ''' <summary>
    ''' Row for one unit movement of an employee, holding the previous and new unit side by side
    ''' along with the movement reason and date.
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
        ''' <summary>
        ''' MovementDate is a non-nullable Date, so an unset value reads as Date.MinValue (1 January
        ''' 0001) rather than Nothing.
        ''' </summary>
        Public Property MovementDate As Date
    End Class
End Namespace
