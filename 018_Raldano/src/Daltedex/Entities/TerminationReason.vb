' Describes a termination reason defined per cluster and property, with a main and an alternate
' name, two further codes, and the CareerTermination records that refer to it.
Imports System.Collections.Generic
Imports System.ComponentModel.DataAnnotations

Namespace Daltedex.Entities
    Public Class TerminationReason
        Public Sub New()
            Me.CareerTerminations = New HashSet(Of CareerTermination)
        End Sub

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property TerminationReasonCode As String
        Public Property TerminationReasonName As String
        Public Property TerminationReasonNameAlternate As String
        Public Property SSTerminationCode As String
        Public Property InterfaceCode As String

        ''' <summary>
        ''' The reason's name, as the casual sheet of PR.CasualSheetsAndCityLedger reads it.
        ''' </summary>
        Public ReadOnly Property Reason As String
            Get
                ' Reason has no setter and stores nothing of its own; it reads
                ' TerminationReasonName on each call, so a renamed reason shows at once and a null
                ' name gives Nothing.
                Return TerminationReasonName
            End Get
        End Property

        Public Overridable Property CareerTerminations As ICollection(Of CareerTermination)
        Public Overridable Property [Property] As [Property]
    End Class
End Namespace
