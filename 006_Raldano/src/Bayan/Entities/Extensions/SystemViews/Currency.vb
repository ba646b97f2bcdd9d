' Builds a fixed in-memory catalogue of currencies, each pairing a code with display names in two
' cultures and a count of decimal places. GetAll creates each entry through the constructor, which
' fetches both names from ResourceManager under the Currencies resource type, using the code
' itself as the key. GetAll then sets CurrencyDecimals on the new object before adding it. Nothing
' is cached, so every call to GetAll rebuilds the list and repeats the lookups.
#Region "Imports"

Imports Raldano.Bayan.Resources


#End Region

Namespace Bayan.Entities.Extensions.SystemViews
Public Class Currency
#Region "Properties"
    Public Property CurrencyCode As String
    Public Property CurrencyName As String
    Public Property CurrencyNameAlternate As String
    ''' <summary>
    ''' The constructor does not set this, so it stays at the Integer default of 0 unless assigned;
    ''' GetAll sets it to 2 or 3 for every entry it builds.
    ''' </summary>
    Public Property CurrencyDecimals As Integer

#End Region

    ''' <summary>
    ''' The same CurrencyCode is the resource key for both lookups; only the culture argument
    ''' differs between the two calls.
    ''' </summary>
    Public Sub New(ByVal CurrencyCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
        Dim pResourceType As ResourceType = ResourceType.Currencies
        Me.CurrencyCode = CurrencyCode
        Me.CurrencyName = ResourceManager.GetResourceValue(pResourceType, CurrencyCode, DefaultLanguageCultureCode)
        Me.CurrencyNameAlternate = ResourceManager.GetResourceValue(pResourceType, CurrencyCode, AlternateLanguageCultureCode)
    End Sub

    ''' <summary>
    ''' Returns 17 entries in the order they are added, which is alphabetical by code. Four of them
    ''' (IQD, JOD, KWD, OMR) get 3 decimals and the other 13 get 2. Each call makes 34 resource
    ''' lookups, two per entry.
    ''' </summary>
    Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of Currency)
        Dim pList As New List(Of Currency)
        Dim instance As Currency

        ' The one local is reused for each entry; reassigning it points it at a fresh object and
        ' leaves the objects already in the list untouched.
        instance = New Currency("AED", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 2
        pList.Add(instance)

        instance = New Currency("EGP", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 2
        pList.Add(instance)

        instance = New Currency("EUR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 2
        pList.Add(instance)

        instance = New Currency("GBP", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 2
        pList.Add(instance)

        instance = New Currency("ILS", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 2
        pList.Add(instance)

        instance = New Currency("IQD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 3
        pList.Add(instance)

        instance = New Currency("JOD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 3
        pList.Add(instance)

        instance = New Currency("KES", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 2
        pList.Add(instance)

        instance = New Currency("KWD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 3
        pList.Add(instance)

        instance = New Currency("LBP", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 2
        pList.Add(instance)

        instance = New Currency("OMR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 3
        pList.Add(instance)

        instance = New Currency("QAR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 2
        pList.Add(instance)

        instance = New Currency("SAR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 2
        pList.Add(instance)

        instance = New Currency("SCR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 2
        pList.Add(instance)

        instance = New Currency("SYR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 2
        pList.Add(instance)

        instance = New Currency("USD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 2
        pList.Add(instance)

        instance = New Currency("YER", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.CurrencyDecimals = 2
        pList.Add(instance)

        Return pList
    End Function

End Class
End Namespace
