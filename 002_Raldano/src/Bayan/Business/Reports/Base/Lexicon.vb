' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Lexicon.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Resources
Namespace Bayan.Business.Reports
''' <summary>
''' Looks up display text from the resource sets. Instances keep one lexicon manager, while the
''' shared methods fetch a manager on every call.
''' </summary>
Public Class Lexicon
    Inherits Object

    ''' <summary>
    ''' Set once in the constructor and reused by GetLexiconText.
    ''' </summary>
    Private Property LexiconCore As System.Resources.ResourceManager

    Sub New()
        LexiconCore = ResourceManager.GetResourceManagerObject(ResourceType.Lexicon)
    End Sub
    ''' <summary>
    ''' ResourceManager.GetString returns Nothing when the key is absent, so callers must handle a
    ''' missing text.
    ''' </summary>
    Public Function GetLexiconText(ByVal Text As String) As String
        Return LexiconCore.GetString(Text)
    End Function

    ''' <summary>
    ''' Fetches the lexicon manager on every call, so it can be used without creating an instance.
    ''' </summary>
    Public Shared Function GetLexicon(ByVal Text As String) As String

        Return ResourceManager.GetResourceManagerObject(ResourceType.Lexicon).GetString(Text)

    End Function

    ''' <summary>
    ''' With no As clause, the result is typed Object, although each branch returns a String. The
    ''' enum value must convert to Integer through CInt.
    ''' </summary>
    Public Shared Function GetResourceText(Of T)(ByVal EnumValue As Object)
        Dim EnumCode As Integer = CInt(EnumValue)
        ' The key is "I" followed by the integer padded to at least two digits. Value 5 gives
        ' "I05" and 12 gives "I12". PadLeft never shortens, so 123 gives "I123".
        Dim key As String = "I" + EnumCode.ToString.PadLeft(2, "0")

        Dim r As Type = GetType(T)

        ' The resource set is chosen by the exact type T. Both the Entities AllowanceTypes
        ' constant and AllowanceType read the AllowanceType set. Any type not listed reaches Case
        ' Else and throws.
        Select Case r
            Case GetType(MultiSelectionArrays)
                Return ResourceManager.GetResourceManagerObject(ResourceType.MultiSelectionArrays).GetString(key)
            Case GetType(GroupByOptions)
                Return ResourceManager.GetResourceManagerObject(ResourceType.GroupByOptions).GetString(key)
            Case GetType(GroupBySortingOptions)
                Return ResourceManager.GetResourceManagerObject(ResourceType.GroupBySortingOptions).GetString(key)
            Case GetType(ReportSortingOption)
                Return ResourceManager.GetResourceManagerObject(ResourceType.ReportSortingOption).GetString(key)
            Case GetType(EmployeeStatus)
                Return ResourceManager.GetResourceManagerObject(ResourceType.EmployeeStatus).GetString(key)
            Case GetType(ReportOption)
                Return ResourceManager.GetResourceManagerObject(ResourceType.ReportOption).GetString(key)
            Case GetType(OptionsEnum)
                Return ResourceManager.GetResourceManagerObject(ResourceType.OptionsEnum).GetString(key)
            Case GetType(PrintOptions)
                Return ResourceManager.GetResourceManagerObject(ResourceType.PrintOptions).GetString(key)
            Case GetType(SalaryOption)
                Return ResourceManager.GetResourceManagerObject(ResourceType.SalaryOption).GetString(key)
            Case GetType(Status)
                Return ResourceManager.GetResourceManagerObject(ResourceType.Status).GetString(key)
            Case GetType(CellOption)
                Return ResourceManager.GetResourceManagerObject(ResourceType.CellOption).GetString(key)
            Case GetType(AttendanceSheetMode)
                Return ResourceManager.GetResourceManagerObject(ResourceType.AttendanceSheetMode).GetString(key)
            Case GetType(TicketOption)
                Return ResourceManager.GetResourceManagerObject(ResourceType.TicketOption).GetString(key)
            Case GetType(Raldano.Bayan.Entities.Extensions.Constants.AllowanceTypes)
                Return ResourceManager.GetResourceManagerObject(ResourceType.AllowanceType).GetString(key)
            Case GetType(BankTransferTypeEnum)
                Return ResourceManager.GetResourceManagerObject(ResourceType.BankTransferType).GetString(key)
            Case GetType(ReportType)
                Return ResourceManager.GetResourceManagerObject(ResourceType.ReportType).GetString(key)
            Case GetType(OvertimeOption)
                Return ResourceManager.GetResourceManagerObject(ResourceType.OvertimeOption).GetString(key)
            Case GetType(VacationsOption)
                Return ResourceManager.GetResourceManagerObject(ResourceType.VacationsOption).GetString(key)
            Case GetType(VacationViewOption)
                Return ResourceManager.GetResourceManagerObject(ResourceType.VacationViewOption).GetString(key)
            Case GetType(AllowanceType)
                Return ResourceManager.GetResourceManagerObject(ResourceType.AllowanceType).GetString(key)
            Case GetType(ReportModeEnum)
                Return ResourceManager.GetResourceManagerObject(ResourceType.ReportModeEnum).GetString(key)
            Case GetType(DateModeEnum)
                Return ResourceManager.GetResourceManagerObject(ResourceType.DateModeEnum).GetString(key)
            Case GetType(ViewOptions)
                Return ResourceManager.GetResourceManagerObject(ResourceType.ViewOptions).GetString(key)
            Case GetType(SignatureOptions)
                Return ResourceManager.GetResourceManagerObject(ResourceType.SignatureOptions).GetString(key)
            Case Else
                Throw New Exception("Not implemented Resx")

        End Select

    End Function

End Class
End Namespace
