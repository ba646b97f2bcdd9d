Namespace Daltedex.Entities.Extensions.Views.Payroll.Sheets
    ''' <summary>
    ''' Holds one row of a deduction sheet. Every member is an auto-property with no logic.
    ''' </summary>
    Public Class Deduction
        Inherits BasicDetails
        ''' <summary>
        ''' Never created in this class; may be Nothing, as may each value.
        ''' </summary>
        Public Property DeductionList As Dictionary(Of String, Decimal?)
        ' Filled by 003_Raldano/src/Daltedex/Business/PR/PR.DeductionSheet.vb (CreateDeductionSheet).
        Public Property ForMonth As String
        Public Property FullName As String
        Public Property DeductionCode As String
        ''' <summary>
        ''' DeductionAmount is a single stored total. This class keeps no link between it and the
        ''' per-code values in DeductionList.
        ''' </summary>
        Public Property DeductionAmount As Decimal
        Public Property EnableSheet As Boolean
        ''' <summary>
        ''' AddToPayroll and StopSalary are nullable, so Nothing is distinct from False. EnableSheet
        ''' is not nullable and defaults to False.
        ''' </summary>
        Public Property AddToPayroll As Boolean?
        Public Property StopSalary As Boolean?
        Public Property EmployeeGroup As String
        Public Property Occupation As String
        Public Property Nationality As String
        Public Property HireDate As Date?
        ''' <summary>
        ''' UnpaidLeave is Nothing when unset, not 0.
        ''' </summary>
        Public Property UnpaidLeave As Decimal?
        Public Property Title As String
        Public Property Description As String
    End Class
End Namespace
