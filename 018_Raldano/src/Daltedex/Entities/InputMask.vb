Namespace Daltedex.Entities

    ''' <summary>
    ''' Stores one property's input mask for a field code, with the field's names and an optional
    ''' size.
    ''' </summary>
    Public Class InputMask
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property FieldCode As String
        Public Property FieldName As String
        Public Property FieldNameAlternate As String
        ''' <summary>
        ''' Nullable, so Nothing means no size is stored, which differs from zero.
        ''' </summary>
        Public Property FieldSize As Integer?
        Public Property FieldInputMask As String

#Region "Navigation Properties"

        Public Overridable Property [Property] As [Property]

#End Region
    End Class

End Namespace
