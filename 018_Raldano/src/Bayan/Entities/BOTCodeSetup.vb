Namespace Bayan.Entities
Public Class BOTCodeSetup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property TCode As String
    ''' <summary>
    ''' Both are Nullable, so a setup may name no source and no admin unit level.
    ''' </summary>
    Public Property TCodeSourceID As Nullable(Of Integer)
    Public Property AdminUnitLevelNumber As Nullable(Of Integer)
    Public Overridable Property AdminUnitLevel As AdminUnitLevel
    Public Overridable Property BOTCodeSource As BOTCodeSource
    Public Overridable Property [Property] As [Property]
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property DefaultFund As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.PayrollVoucherViews.vb.
    Public Property DefaultProject As String
    ''' <summary>
    ''' The T-code under the name the payroll voucher view (PR.PayrollVoucherViews) joins the postings by.
    ''' </summary>
    Public ReadOnly Property TCodeID As String
        Get
            Return TCode
        End Get
    End Property
End Class
End Namespace
