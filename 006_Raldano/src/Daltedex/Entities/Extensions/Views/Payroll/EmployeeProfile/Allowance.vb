' Extends BasicDetails with one allowance of an employee: its type, code, names, amount and
' validity range. AllowanceIncomeTaxDetails derives from it and adds only a nullable TaxExemption.
Namespace Daltedex.Entities.Extensions.Views.Payroll.EmployeeProfile

    Public Class Allowance
        Inherits Views.HR.EmployeeProfile.BasicDetails


#Region "Properties"

        Public Property AllowanceTypeID As Integer
        Public Property AllowanceTypeName As String
        Public Property AllowanceCode As String
        Public Property AllowanceName As String
        Public Property AllowanceNameAlternate As String
        Public Property AllowanceAmount As Decimal
        Public Property StartDate As DateTime
        ''' <summary>
        ''' EndDate is nullable, and Nothing means no end date is set.
        ''' </summary>
        Public Property EndDate As DateTime?

#End Region

    End Class

    Public Class AllowanceIncomeTaxDetails
        Inherits Allowance


#Region "Properties"

        Public Property TaxExemption As Decimal?

#End Region

    End Class

End Namespace
