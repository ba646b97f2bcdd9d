Imports System.ComponentModel.DataAnnotations

Namespace Daltedex.Entities
Public Class MonthlyPayrollDeduction

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property PayMonth As String

    Public Property EmployeeNumber As String

    Public Property DeductionCode As String

    ''' <summary>
    ''' New records start these amounts at 0, while TotalAmount and both day counts start as Nothing
    ''' until set.
    ''' </summary>
    Public Property DeductionAmount As Nullable(Of Decimal) = 0

    Public Property CalculatedAmount As Nullable(Of Decimal) = 0

    Public Property TotalAmount As Nullable(Of Decimal)

    Public Property EmployerShareAmount As Nullable(Of Decimal) = 0

    Public Property DeductionDays As Nullable(Of Decimal)

    Public Property CalculatedDeductionDays As Nullable(Of Decimal)

    Public Property ForMonth As String

    ''' <summary>
    ''' Overridable lets Entity Framework proxies lazy-load these related records.
    ''' </summary>
    Public Overridable Property Deduction As Deduction

    Public Overridable Property MonthlyPayroll As MonthlyPayroll

    Public Overridable Property PayrollMonth As PayrollMonth

    ''' <summary>
    ''' The payroll amount of this deduction line: the entered amount plus the calculated one.
    ''' </summary>
    Public ReadOnly Property Amount As Decimal
        Get
            Return DeductionAmount.GetValueOrDefault + CalculatedAmount.GetValueOrDefault
        End Get
    End Property

    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.DeductionSheet.vb.
    Public Property FullName As String
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.DeductionSheet.vb.
    Public Property EmployeeGroup As String
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.DeductionSheet.vb.
    Public Property EmployeeOccupationDesc As String
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.DeductionSheet.vb.
    Public Property EmployeeNationality As String
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.DeductionSheet.vb.
    Public Property EmployeeHireDate As Nullable(Of Date)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.DeductionSheet.vb.
    Public Property EmployeeUnpaidLeave As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.DeductionSheet.vb.
    Public Property DeductionTitle As String
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.DeductionSheet.vb.
    Public Property DeductionDesc As String
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.DeductionSheet.vb.
    Public Property AddToPayroll As Nullable(Of Boolean)
    ' Read or written by 003_Raldano/src/Daltedex/Business/PR/PR.DeductionSheet.vb.
    Public Property StopSalary As Nullable(Of Boolean)
    ''' <summary>
    ''' This line as the payroll deduction PR.SocialSecuritySalary reads: its Amount and whether its deduction is
    ''' included in the social security gross salary.
    ''' </summary>
    Public ReadOnly Property PayrollDeduction As MonthlyPayrollDeduction
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property IncludeInSocialSecurityGrossSalary As Boolean
        Get
            Return Deduction IsNot Nothing AndAlso Deduction.IncludeInSocialSecurityGrossSalary
        End Get
    End Property
End Class
End Namespace
