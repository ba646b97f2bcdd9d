' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/WarningRequest.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Reports.Attributes

Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow
   ''' <summary>
   ''' Row for one warning request. It carries Description and WarningDescription as two separate
   ''' text fields, and WarningDate is Nullable(Of Date), the same type as Date?, so Nothing means
   ''' no date is set.
   ''' </summary>
   Public Class WarningRequest

      Public Property ClusterCode As String
      Public Property PropertyCode As String

      Public Property RequestID As Integer

      Public Property EmployeeNumber As String
      Public Property WarningDate As System.Nullable(Of Date)
      Public Property Description As String

      Public Property WarningTypeCode As String
      Public Property WarningTypeName As String
      Public Property WarningTypeNameAlternate As String

      Public Property WarningReasonCode As String
      Public Property WarningReasonName As String
      Public Property WarningReasonNameAlternate As String

      Public Property WarningDescription As String

   End Class
End Namespace
