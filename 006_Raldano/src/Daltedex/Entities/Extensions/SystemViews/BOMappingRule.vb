' The Daltedex line's BOMappingRule, as the Bayan line's (006 Bayan/Entities/Extensions/SystemViews/BOMappingRule.vb), which the Daltedex PR voucher files build.
Namespace Daltedex.Entities.Extensions.SystemViews
    ''' <summary>
    ''' One mapping rule: a rule number, the fields it matches on, and the accounts to post to.
    ''' </summary>
    Public Class BOMappingRule
        Public Property RuleNumber As Integer
        ''' <summary>
        ''' Each criterion is a code or ID paired with a nullable collection ID; unset IDs stay
        ''' Nothing.
        ''' </summary>
        Public Property UnitID As Integer?
        Public Property UnitCollectionID As Integer?
        Public Property OccupationCode As String
        Public Property OccupationCollectionID As Integer?

        Public Property GradeCode As String
        Public Property GradeCollectionID As Integer?

        Public Property EmployeeTypeCode As String
        Public Property EmployeeTypeCollectionID As Integer?

        Public Property AllowanceCode As String
        Public Property AllowanceCollectionID As Integer?
        Public Property DeductionCode As String
        Public Property DeductionCollectionID As Integer?
        Public Property VacationTypeCode As String
        Public Property VacationTypeCollectionID As Integer?

        Public Property EmployeeNumber As String
        Public Property EmployeeCollectionID As Integer?

        ''' <summary>
        ''' Credit and debit account numbers, each with its T-values held as a string.
        ''' </summary>
        Public Property CRAccountNumber As String
        Public Property CRTvalues As String
        Public Property DBAccountNumber As String
        Public Property DBTValues As String

        ''' <summary>
        ''' The employer's debit and credit accounts, kept apart from the pair above.
        ''' </summary>
        Public Property EmployerDBAccountNumber As String
        Public Property EmployerDBTvalues As String
        Public Property EmployerCRAccountNumber As String
        Public Property EmployerCRTvalues As String

        ''' <summary>
        ''' Parameterless, so rules can be built with object initializers.
        ''' </summary>
        Public Sub New()

        End Sub
    End Class
End Namespace
