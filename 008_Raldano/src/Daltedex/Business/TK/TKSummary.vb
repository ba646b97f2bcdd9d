' Carries one record's text with its status, notes and record type as plain settable properties.
Namespace Daltedex.Business.TK
    Public Class TKSummary

        Public Property TKRecordString As String
        Public Property Status As String
        Public Property Notes As String
        Public Property RecType As String


    End Class
End Namespace
