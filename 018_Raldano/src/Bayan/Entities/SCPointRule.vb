' Maps a site's basic salary band, StartBasicSalary to EndBasicSalary, to an SCPoints value; the
' [Property] reference is kept in the private m_Property field.
Namespace Bayan.Entities
Public Class SCPointRule
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property StartBasicSalary As Decimal
    Public Property EndBasicSalary As Decimal
    Public Property SCPoints As Decimal

    Public Overridable Property [Property]() As [Property]
        Get
            Return m_Property
        End Get
        Set(value As [Property])
            m_Property = value
        End Set
    End Property
    Private m_Property As [Property]
End Class
End Namespace
