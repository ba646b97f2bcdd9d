' Models user rights flags defined in the Flags XML resource, where each Flag element has an
' Index, a Name and a FlagCategory. A user's flags are held as a string in which the character at
' each index is that flag's value. Flag loads one definition and its display texts, while
' UserFlags reads and writes characters in such a string. UserFlags finds a flag's index by
' matching a property name against the XML Name. GeneralFlag pairs a definition with its value in
' one string.
Imports System.Linq.Expressions
Imports Raldano.Bayan.Resources
Imports Raldano.Core
Imports System.Xml.Linq

Namespace Bayan.Entities.Extensions.SystemViews.Rights
Public Class Flag
    Public Property Index As Integer
    Public Property Name As String
    Public Property Text As String
    Public Property Category As Constants.UserFlagCategoriesEnum
    Public Property CategoryName As String
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads the Name and FlagCategory attributes of the record whose Index attribute equals
    ''' FlagIndex. Category strings are matched literally, including the spelling "AttendaceSheet",
    ''' and any other value leaves Category at the enum default. CategoryName and Text then come
    ''' from the hard-coded text resources, keyed by the enum name and by Name.
    ''' </summary>
    Public Sub New(FlagIndex As Integer)

        Dim XmlFile As XmlType = XmlType.Flags
        Dim ResourceType As ResourceType = Resources.ResourceType.HardCodedTextResources
        Me.Index = FlagIndex
        Me.Name = CStr(ResourceManager.GetXMLAttribute(XmlFile, "Name", "Index", CStr(FlagIndex)))
        Dim FlagCategory As String = CStr(ResourceManager.GetXMLAttribute(XmlFile, "FlagCategory", "Index", CStr(FlagIndex)))
        Select Case FlagCategory
            Case "General" : Me.Category = Constants.UserFlagCategoriesEnum.General
            Case "AttendaceSheet" : Me.Category = Constants.UserFlagCategoriesEnum.AttendanceSheet
            Case "ProfileTab" : Me.Category = Constants.UserFlagCategoriesEnum.ProfileTab
        End Select
        Me.CategoryName = ResourceManager.GetResourceValue(ResourceType, Me.Category.ToString, Nothing)
        Me.Text = ResourceManager.GetResourceValue(ResourceType, Me.Name, Nothing)
    End Sub


    ''' <summary>
    ''' Creates one Flag per Flag element in document order, reading Index with CInt, so a missing
    ''' or non-numeric Index throws. Each constructor call then queries the XML again for its index.
    ''' </summary>
    Public Shared Function GetAll() As List(Of Flag)
        Dim XmlFile As XmlType = XmlType.Flags
        Dim FlagsList As New List(Of Flag)
        Dim FlagsCollection = ResourceManager.GetXMLRecords(XmlFile).Where(Function(f) f.Name.LocalName = "Flag")
        Dim FlagHolder As Flag
        For Each Flag As XElement In FlagsCollection
            FlagHolder = New Flag(CInt(Flag.Attribute("Index").Value))
            FlagsList.Add(FlagHolder)
        Next
        Return FlagsList
    End Function

End Class

''' <summary>
''' Wraps a string such as "0110" in which position n holds flag n as one character. Each read-only
''' property below resolves its own flag on every access.
''' </summary>
Public Class UserFlags
    Public Property FlagsBitString As String
    Public Sub New(FlagsBitString As String)
        Me.FlagsBitString = FlagsBitString
    End Sub
    ''' <summary>
    ''' Passes this property as an expression, from which GetFlagValue derives the name to match
    ''' against the XML flag names. The XML Name must therefore equal the property name, and every
    ''' property below follows the same pattern.
    ''' </summary>
    Public ReadOnly Property CanPostVacations As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanPostVacations)
        End Get
    End Property
    Public ReadOnly Property CanEditAttendanceHours As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanEditAttendanceHours)
        End Get
    End Property
    Public ReadOnly Property CanSaveEmployeePicture As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanSaveEmployeePicture)
        End Get
    End Property
    Public ReadOnly Property CanEditArchivedEmployees As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanEditArchivedEmployees)
        End Get
    End Property
    Public ReadOnly Property CanTerminate As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanTerminate)
        End Get
    End Property
    Public ReadOnly Property CanPostOvertime As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanPostOvertime)
        End Get
    End Property
    Public ReadOnly Property CanCreditOffDay As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanCreditOffDay)
        End Get
    End Property
    Public ReadOnly Property CanCreditPublicHoliday As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanCreditPublicHoliday)
        End Get
    End Property
    Public ReadOnly Property CanApprove As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanApprove)
        End Get
    End Property
    Public ReadOnly Property CanEditVacationsUsedInWF As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanEditVacationsUsedInWF)
        End Get
    End Property
    Public ReadOnly Property CanPerformBlockedTransactions As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanPerformBlockedTransactions)
        End Get
    End Property
    Public ReadOnly Property CanBlockTimekeeping As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanBlockTimekeeping)
        End Get
    End Property
    Public ReadOnly Property CanBlockHumanResources As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanBlockHumanResources)
        End Get
    End Property
    Public ReadOnly Property CanMonitorAttendance As Boolean
        Get
            Return GetFlagValue(Of UserFlags, Boolean)(Function(P) P.CanMonitorAttendance)
        End Get
    End Property

    ''' <summary>
    ''' Returns False when the index is past the end of the string or the character there is blank.
    ''' Otherwise CBool converts the character, so "1" gives True and "0" gives False. For "0110",
    ''' index 2 yields True and index 7 yields False.
    ''' </summary>
    Public Shared Function GetFlagValueByFlagIndex(ByVal FlagIndex As Integer, ByVal FlagsBitString As String) As Boolean
        Dim FlagValue As String = ""

        If FlagIndex <= FlagsBitString.Length - 1 Then FlagValue = FlagsBitString.Substring(FlagIndex, 1)
        GetFlagValueByFlagIndex = False

        If Not String.IsNullOrWhiteSpace(FlagValue) Then
            GetFlagValueByFlagIndex = CBool(FlagValue)
        End If

    End Function
    ''' <summary>
    ''' Builds the full flag list and takes the Index of the first flag whose Name equals FlagName.
    ''' When no name matches, FirstOrDefault gives 0, so the read falls back to flag 0.
    ''' </summary>
    Private Function GetFlagIndex(ByVal FlagName As String) As String
        Dim FlagIndex As Integer
        Dim Xdoc = XElement.Load(ResourceManager.GetXmlFileTextReader(XmlType.Flags))
        FlagIndex = (From Flag In Flag.GetAll
                    Where Flag.Name = FlagName
                    Select Flag.Index).FirstOrDefault
        GetFlagIndex = CStr(FlagIndex)
    End Function

    ''' <summary>
    ''' Chains the lookups: the property name from the expression, the flag index from that name,
    ''' then the character at that index in this instance's FlagsBitString.
    ''' </summary>
    Private Function GetFlagValue(Of TModel, TProperty)([property] As Expression(Of Func(Of TModel, TProperty))) As Boolean
        Dim FlagIndex As Integer
        Dim PropertyName As String = MainHelper.GetPropertyName(Of TModel, TProperty)([property])
        FlagIndex = CInt(GetFlagIndex(PropertyName))
        GetFlagValue = GetFlagValueByFlagIndex(FlagIndex, FlagsBitString)
    End Function

    ''' <summary>
    ''' A null, empty or too-short string is first padded with "0" up to FlagIndex + 1 characters.
    ''' The character at FlagIndex is then replaced by the absolute value of NewFlagValue. Example:
    ''' "101" with index 5 and value -1 pads to "101000" and becomes "101001".
    ''' </summary>
    Public Shared Sub SetFlagValue(ByVal FlagIndex As Integer, ByVal NewFlagValue As Integer, ByRef OriginalFlagsBitString As String)
        If String.IsNullOrEmpty(OriginalFlagsBitString) OrElse OriginalFlagsBitString.Length <= FlagIndex Then OriginalFlagsBitString = If(OriginalFlagsBitString, "").PadRight(FlagIndex + 1, CChar("0"))
        OriginalFlagsBitString = OriginalFlagsBitString.Substring(0, FlagIndex) & CStr(Math.Abs(NewFlagValue)) & OriginalFlagsBitString.Substring(FlagIndex + 1)
    End Sub
End Class

Public Class GeneralFlag
    Inherits Flag
    Public Property RightsBitString As String
    Public Property FlagValue As Boolean
    Public Sub New()
    End Sub
    Public Sub New(FlagIndex As Integer, RightsBitString As String)
        MyBase.New(FlagIndex)
        Me.FlagValue = UserFlags.GetFlagValueByFlagIndex(FlagIndex, RightsBitString)
        Me.RightsBitString = RightsBitString
    End Sub

    ''' <summary>
    ''' Builds a GeneralFlag for every Flag element against the same rights string, then drops those
    ''' whose category is ProfileTab before returning.
    ''' </summary>
    Public Shared Function GetGeneralFlags(RightBitString As String) As List(Of GeneralFlag)
        Dim XmlFile As XmlType = XmlType.Flags
        Dim FlagsList As New List(Of GeneralFlag)
        Dim FlagsCollection = ResourceManager.GetXMLRecords(XmlFile).Where(Function(f) f.Name.LocalName = "Flag")
        Dim FlagHolder As GeneralFlag
        For Each Flag As XElement In FlagsCollection
            FlagHolder = New GeneralFlag(CInt(Flag.Attribute("Index").Value), RightBitString)
            FlagsList.Add(FlagHolder)
        Next
        Return (From F In FlagsList
        Where F.Category <> Constants.UserFlagCategoriesEnum.ProfileTab
        ).ToList
    End Function
End Class

End Namespace
