' Plain data holder pairing a field code and name with a decimal index.
Namespace Bayan.Entities.Extensions.Views.Setup.Report.Custom
    Public Class Field
        Public Property FieldCode As String
        Public Property FieldIndex As Decimal
        Public Property FieldName As String
    End Class
End Namespace
