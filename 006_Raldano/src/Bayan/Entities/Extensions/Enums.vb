Namespace Bayan.Entities.Extensions

    ''' <summary>
    ''' Codes of the daily sheet that the attendance monitor reads by name.
    ''' </summary>
    Public NotInheritable Class Enums

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The transaction state of a daily sheet record, stored by name in
        ''' TKDailySheet.TransactionStatusCode.
        ''' </summary>
        Public Enum TKDailySheetRecordTransactionStatus As Integer
            Leave = 1
        End Enum

        ''' <summary>
        ''' The state of a daily sheet (TKDailySheet.Status).
        ''' </summary>
        Public Enum TKDailySheetStatus As Integer
            PreFinal = 1
            Final = 2
        End Enum

        ''' <summary>
        ''' The side of a voucher line.
        ''' </summary>
        Public Enum CreditDebit As Integer
            None = 0
            Credit = 1
            Debit = 2
        End Enum

    End Class

End Namespace
