' Holds one record's code and two names, scoped by cluster and property codes, plus parent and
' original record codes.
Namespace Bayan.Entities.Extensions.AnonymousTypes
    Public Class HirarchicalClass

        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property RecordCode As String

        Public Property RecordName As String

        Public Property RecordNameAlternate As String

        ''' <summary>
        ''' Stores another record's code as plain text, and nothing here checks that the record
        ''' exists.
        ''' </summary>
        Public Property ParentRecordCode As String

        Public Property OriginalRecordCode As String

    End Class
End Namespace
