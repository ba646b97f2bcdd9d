' Lists movement types with names in two cultures, keyed by a numeric ID. The constructor reads
' the padded "I" resource key for both cultures, and GetAll builds IDs 1 to 11 and marks each as
' used.
Imports Raldano.Bayan.Resources
Imports System.Xml.Linq
Namespace Bayan.Entities.Extensions
  Namespace SystemViews
    Public Class MovementType

      Public Sub New(MovementTypeID As Integer, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
        Dim resourceType As ResourceType = Resources.ResourceType.MovementType
        Me.MovementTypeID = MovementTypeID
        ' ID 4 reads key "I04" and ID 11 reads "I11"; the next line repeats the lookup for the
        ' alternate culture.
        Me.MovementTypeName = ResourceManager.GetResourceValue(resourceType, "I" & MovementTypeID.ToString.PadLeft(2, "0"), DefaultLanguageCultureCode)
        Me.MovementTypeNameAlternate = ResourceManager.GetResourceValue(resourceType, "I" & MovementTypeID.ToString.PadLeft(2, "0"), AlternateLanguageCultureCode)
      End Sub
      Public Property MovementTypeID As Integer
      Public Property MovementTypeName As String
      Public Property MovementTypeNameAlternate As String
      ''' <summary>
      ''' Left False by the constructor; within this class only GetAll sets it.
      ''' </summary>
      Public Property Used As Boolean

      Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of MovementType)
        Dim ResultList As New List(Of MovementType)
        Dim item As MovementType
        For I As Integer = 1 To 11
          item = New MovementType(I, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
          item.Used = True
          ResultList.Add(item)
        Next
        Return ResultList

      End Function

    End Class
  End Namespace
End Namespace
