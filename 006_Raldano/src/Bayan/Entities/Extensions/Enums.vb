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

        ''' <summary>
        ''' The second part of a dependants exemption's key: "rule,1" for a student exemption,
        ''' "rule,2" for a family exemption.
        ''' </summary>
        Public Enum IncomeTaxDependantsExemptionType As Integer
            Student = 1
            Familiy = 2
        End Enum

        ''' <summary>
        ''' The value written in an exemption key's part that has no value.
        ''' </summary>
        Public Enum IncomeTaxExemptionDefault As Integer
            NoValue = 0
        End Enum

    End Class

End Namespace
