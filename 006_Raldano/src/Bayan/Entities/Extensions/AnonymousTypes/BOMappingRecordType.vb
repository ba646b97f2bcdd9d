' Pairs a record type code with a display name taken from the user-message resources. The
' two-argument constructor fills the name through GetRecordTypeName. The parameterless one leaves
' both properties as Nothing.
Imports System.Runtime.CompilerServices
Imports Raldano.Bayan.Entities.Extensions.Constants
Namespace Bayan.Entities.Extensions.AnonymousTypes
    Public Class BOMappingRecordType

        Public Property RecordTypeCode As String
        Public Property RecordTypeName As String


        Sub New()

        End Sub
        Sub New(MappingType As Constants.BOMappingTypes, RecordTypeCode As String)
            Me.RecordTypeCode = RecordTypeCode
            RecordTypeName = GetRecordTypeName(MappingType, RecordTypeCode)
        End Sub
        ''' <summary>
        ''' Only the Statistics mapping type with code "C" or "W" yields a name. Any other type or
        ''' code, including Nothing, returns an empty string.
        ''' </summary>
        Public Shared Function GetRecordTypeName(pmMappingType As Constants.BOMappingTypes, RecordTypeCode As String) As String
            Dim RecordType = ""
            ' A new ResourceManager is created on every call.
            Dim RM As New Raldano.Bayan.Resources.ResourceManager()
            Dim rsType As Raldano.Bayan.Resources.ResourceType = Raldano.Bayan.Resources.ResourceType.UserMessages

            Select Case pmMappingType
                Case BOMappingTypes.Statistics
                    Select Case RecordTypeCode
                        Case "C" ' HeadCount
                            RecordType = RM.GetResourceItem(rsType, "HeadCount")
                        Case "W"
                            RecordType = RM.GetResourceItem(rsType, "WorkingHours")

                    End Select
            End Select
            Return RecordType
        End Function

    End Class
End Namespace
