' Records a public holiday for a property as a start and end Date with a description and alternate
' text.
Namespace Daltedex.Entities
Public Class PublicHoliday
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property Description As String
    Public Property DescriptionAlternate As String
    Public Overridable Property [Property] As [Property]
End Class
End Namespace
