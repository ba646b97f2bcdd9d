' Describes a fixed set of eight timekeeping interfaces. Each has names in two cultures, the codes
' that mark in and out records, a field layout and a SQLInterface flag. The constructor sets only
' the code and the two names, and GetAll sets the other properties on each entry before adding it.
' The layout comes from TimekeepingInterfaceDetail.GetAllByInterfaceCode, which is called with the
' InterfaceCode the constructor has already set.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.SystemViews
    Public Class TimekeepingInterface
        Public Property InterfaceCode As String
        Public Property InterfaceName As String
        Public Property InterfaceNameAlternate As String
        Public Property InRecordCode As String
        Public Property OutRecordCode As String
        ''' <summary>
        ''' Stays Nothing until GetAll assigns it, so an instance built only through the constructor
        ''' has no field layout.
        ''' </summary>
        Public Property InterfaceDetails As List(Of TimekeepingInterfaceDetail)
        ''' <summary>
        ''' True for every entry except "MFG" and "UNS".
        ''' </summary>
        Public Property SQLInterface As Boolean

        ''' <summary>
        ''' InterfaceCode is both the stored code and the resource key for the two name lookups.
        ''' </summary>
        Public Sub New(InterfaceCode As String, _
                       DefaultLanguageCultureCode As String, _
                       AlternateLanguageCultureCode As String)


            Dim resType As Bayan.Resources.ResourceType = Bayan.Resources.ResourceType.TimekeepingInterface

            Me.InterfaceCode = InterfaceCode
            Me.InterfaceName = _
                    Bayan.Resources.ResourceManager.GetResourceValue(resType, _
                             InterfaceCode, _
                             DefaultLanguageCultureCode)
            Me.InterfaceNameAlternate = _
                Bayan.Resources.ResourceManager.GetResourceValue(resType, _
                         InterfaceCode, _
                         AlternateLanguageCultureCode)
        End Sub

        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of TimekeepingInterface)
            Dim lst As New List(Of TimekeepingInterface)

            Dim item As New TimekeepingInterface("ACT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ' The in and out record codes differ per interface: "IN"/"OUT", "I"/"O", "1"/"2", or
            ' empty.
            item.InRecordCode = "IN"
            item.OutRecordCode = "OUT"
            ' Reading item.InterfaceCode here works only because the constructor has already
            ' assigned it. Each call returns a separate detail list for this entry.
            item.InterfaceDetails = TimekeepingInterfaceDetail.GetAllByInterfaceCode(item.InterfaceCode)
            item.SQLInterface = True
            lst.Add(item)

            item = New TimekeepingInterface("FRG", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            item.InRecordCode = "I"
            item.OutRecordCode = "O"
            item.InterfaceDetails = TimekeepingInterfaceDetail.GetAllByInterfaceCode(item.InterfaceCode)
            item.SQLInterface = True
            lst.Add(item)

            item = New TimekeepingInterface("MFG", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            item.InRecordCode = "1"
            item.OutRecordCode = "2"
            item.InterfaceDetails = TimekeepingInterfaceDetail.GetAllByInterfaceCode(item.InterfaceCode)
            item.SQLInterface = False
            lst.Add(item)

            item = New TimekeepingInterface("NTG", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            item.InRecordCode = "1"
            item.OutRecordCode = "2"
            item.InterfaceDetails = TimekeepingInterfaceDetail.GetAllByInterfaceCode(item.InterfaceCode)
            item.SQLInterface = True
            lst.Add(item)

            item = New TimekeepingInterface("SHZ", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ' "SHZ" is the only interface whose in and out codes are empty strings rather than
            ' real codes, so comparisons against them see "" for both.
            item.InRecordCode = ""
            item.OutRecordCode = ""
            item.InterfaceDetails = TimekeepingInterfaceDetail.GetAllByInterfaceCode(item.InterfaceCode)
            item.SQLInterface = True
            lst.Add(item)


            item = New TimekeepingInterface("TAP", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            item.InRecordCode = "I"
            item.OutRecordCode = "O"
            item.InterfaceDetails = TimekeepingInterfaceDetail.GetAllByInterfaceCode(item.InterfaceCode)
            item.SQLInterface = True
            lst.Add(item)

            item = New TimekeepingInterface("TRD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            item.InRecordCode = "I"
            item.OutRecordCode = "O"
            item.InterfaceDetails = TimekeepingInterfaceDetail.GetAllByInterfaceCode(item.InterfaceCode)
            item.SQLInterface = True
            lst.Add(item)

            ' "UNS" shares the "1"/"2" record codes with "MFG" and "NTG", and like "MFG" it has
            ' SQLInterface False.
            item = New TimekeepingInterface("UNS", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            item.InRecordCode = "1"
            item.OutRecordCode = "2"
            item.InterfaceDetails = TimekeepingInterfaceDetail.GetAllByInterfaceCode(item.InterfaceCode)
            item.SQLInterface = False
            lst.Add(item)

            Return lst
        End Function
    End Class

End Namespace
