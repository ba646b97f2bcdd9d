' Holds the medical insurance settings of one property: an optional contract month, an optional
' minimum number of days for the deduction, and whether the deduction is a percent of basic.
Namespace Daltedex.Entities
Public Class MedicalInsuranceSetup

#Region "Constructor"
    ''' <summary>
    ''' Setting the flag to False here matches the Boolean default.
    ''' </summary>
    Public Sub New()
        DeductionIsPercentOfBasic = False
    End Sub
#End Region

#Region "Properties"
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    ''' <summary>
    ''' Both are Nullable, so Nothing means no value is set.
    ''' </summary>
    Public Property ContractMonth As Nullable(Of Integer)
    Public Property DeductionMinimumDays As Nullable(Of Integer)
    Public Property DeductionIsPercentOfBasic As Boolean

    Public Overridable Property [Property] As [Property]
#End Region

End Class
End Namespace
