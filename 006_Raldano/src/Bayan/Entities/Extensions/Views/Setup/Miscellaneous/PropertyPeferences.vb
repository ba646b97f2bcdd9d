' Holds per-property display and language preferences keyed by cluster and property codes, as
' plain properties with no logic.
Imports Raldano.Bayan.Entities
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.Views.Setup.Miscellaneous
Public Class PropertyPeferences
    Property ClusterCode As String
    Property PropertyCode As String
    Property DefaultLanguageCode As String
    Property AlternateLanguageCode As String
    Property UseAlternateNames As Boolean
    Property UseHijriDate As Boolean
    Property MailProfileName As String
    ''' <summary>
    ''' Nothing enforces that the minimum does not exceed the maximum; both are stored as given.
    ''' </summary>
    Property MinimumAdminUnitLevel As Integer
    Property MaximumAdminUnitLevel As Integer
    Property DefaultPageSize As Integer
    Property DisplayCalendarTypeID As Integer
End Class
End Namespace
