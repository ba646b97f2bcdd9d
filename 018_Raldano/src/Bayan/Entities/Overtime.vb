Namespace Bayan.Entities

Public Class Overtime
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property OTDate As Date
    Public Property DocumentNumber As String
    Public Property PayMonth As String
    Public Property OTTypeCode As String
    ''' <summary>
    ''' OTRate, OTDays and OTSalary are optional, while PayRate, OTHours and OTAmount always hold a
    ''' value, zero if unset.
    ''' </summary>
    Public Property OTRate As Nullable(Of Decimal)
    Public Property PayRate As Decimal
    Public Property OTHours As Decimal
    Public Property OTDays As Nullable(Of Decimal)
    Public Property OTAmount As Decimal
    ''' <summary>
    ''' Accrued, AddedByTK, Posted and Fixed all start False on a new entry.
    ''' </summary>
    Public Property Accrued As Boolean = False
    Public Property CompansationMethodID As Integer
    Public Property AddedByTK As Boolean = False
    Public Property TKPostingID As Nullable(Of Integer)
    Public Property Posted As Boolean = False
    Public Property OTSalary As Nullable(Of Decimal)
    Public Property Fixed As Boolean = False

    Public Overridable Property Employee As Employee
    Public Overridable Property OvertimeCompensationMethod As OvertimeCompensationMethod
    Public Overridable Property OvertimeType As OvertimeType
    Public Overridable Property PayrollMonth As PayrollMonth
    Public Overridable Property TKPosting As TKPosting

    ''' <summary>
    ''' The overtime type of this record (OTTypeCode).
    ''' </summary>
    Public ReadOnly Property OTType As OvertimeType
        Get
            Return OvertimeType
        End Get
    End Property
    ''' <summary>
    ''' The time keeping posting that added this overtime, read from TKPostingID.
    ''' </summary>
    Public ReadOnly Property TimeKeepingPostingID As Nullable(Of Integer)
        Get
            Return TKPostingID
        End Get
    End Property
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.OvertimeHelpers.vb.
    Public Property AccruedConvertedToVacation As Boolean
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollSheetLists.vb.
    Public Property OTMode As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollSheetLists.vb.
    Public Property FromTime As Nullable(Of DateTime)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollSheetLists.vb.
    Public Property ToTime As Nullable(Of DateTime)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollSheetLists.vb.
    Public Property XHoursRate As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollSheetLists.vb.
    Public Property XHoursAmount As Nullable(Of Decimal)
    Public Overridable Property MonthlyPayroll As MonthlyPayroll
End Class

End Namespace
