Namespace Bayan.Entities
Public Class IncomeTaxSetup

    Public Property ClusterCode As String

    Public Property PropertyCode As String

#Region " Flags "

    ''' <summary>
    ''' All flags start False, so a new setup has income tax and every option switched off.
    ''' </summary>
    Public Property UseIncomeTax As Boolean = False

    Public Property ExemptionsBasedOnPaidDays As Boolean = False

    Public Property SplitDependantExemptionBetweenSpouses As Boolean = False

    Public Property UseIncrementalCalculation As Boolean = False

#End Region

#Region " Calculation Settings "

    Public Property TaxRoundingDecimals As Integer

#End Region

    Public Overridable Property [Property] As [Property]

End Class
End Namespace
