Namespace Bayan.Entities
Public Class EmployeeVacationEntitlement
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property VacationTypeCode As String
    Public Property EntitlementDays As Decimal
    ''' <summary>
    ''' New entitlements start with Fixed False unless it is set explicitly.
    ''' </summary>
    Public Property Fixed As Boolean = False
    Public Overridable Property Employee As Employee
    Public Overridable Property VacationType As VacationType
    ''' <summary>
    ''' The employee number under the name payroll code reads.
    ''' </summary>
    Public ReadOnly Property EmployeeCode As String
        Get
            Return EmployeeNumber
        End Get
    End Property
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.EmployeeTKDetailsValidation.vb.
    Public Property EntitlementPeriodID As Nullable(Of Integer)
    ' Read or written by no Bayan file (the Daltedex line's 003_Raldano/src/Daltedex/Business/PR/PR.VacationReconciliationCosts.vb reads its own member of this name).
    Public Property EmployeeID As Nullable(Of Integer)
End Class
End Namespace
