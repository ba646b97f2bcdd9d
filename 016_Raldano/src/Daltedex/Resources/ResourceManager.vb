Namespace Daltedex.Resources
''' <summary>
''' Daltedex counterpart of Bayan.Resources.ResourceManager. Instance members read localized text
''' in the culture named by UiCulture; shared members take the culture per call.
''' </summary>
Public Class ResourceManager

    ''' <summary>
    ''' Culture name such as "en-US". Nothing or empty means the thread's CurrentUICulture.
    ''' </summary>
    Public Property UiCulture As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal UiCulture As String)
        Me.UiCulture = UiCulture
    End Sub

    ''' <summary>
    ''' The two ResourceType enums are numbered alike, so each Daltedex type reads the generated
    ''' resource class of the Bayan type with the same number. Only DaltedexSystems has a class of
    ''' its own.
    ''' </summary>
    Public Shared Function GetResourceManagerObject(ByVal pmResourceType As ResourceType) As Global.System.Resources.ResourceManager
        If pmResourceType = ResourceType.DaltedexSystems Then
            My.Resources.DaltedexSystems.ResourceManager.IgnoreCase = True
            Return My.Resources.DaltedexSystems.ResourceManager
        End If
        Return Bayan.Resources.ResourceManager.GetResourceManagerObject(CType(CInt(pmResourceType), Bayan.Resources.ResourceType))
    End Function

    Public Function GetResourceItem(ByVal pmResourceType As ResourceType, ByVal pmResourceKey As String) As String
        Return GetResourceValue(pmResourceType, pmResourceKey, UiCulture)
    End Function

    ''' <summary>
    ''' Null, empty and whitespace-only keys come back as given; a key that is not found gives
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetResourceValue(ByVal pmResourceType As ResourceType, ByVal pmResourceKey As String, Optional ByVal pmUiCulture As String = Nothing) As String
        If String.IsNullOrWhiteSpace(pmResourceKey) Then Return pmResourceKey

        If Not String.IsNullOrEmpty(pmUiCulture) Then
            Return GetResourceManagerObject(pmResourceType).GetString(pmResourceKey, New Globalization.CultureInfo(pmUiCulture))
        Else
            Return GetResourceManagerObject(pmResourceType).GetString(pmResourceKey)
        End If
    End Function

    ''' <summary>
    ''' Lists every key/text pair of one resource type in UiCulture, or in the current UI culture
    ''' when UiCulture is empty, converting each key to T.
    ''' </summary>
    Public Function GetKeyValuePairsList(Of T)(ByVal pmResorceType As ResourceType) As List(Of KeyValuePair(Of T, String))
        Dim lcCulture As Globalization.CultureInfo
        If String.IsNullOrEmpty(UiCulture) Then
            lcCulture = Globalization.CultureInfo.CurrentUICulture
        Else
            lcCulture = New Globalization.CultureInfo(UiCulture)
        End If

        Dim lcResourceSet = GetResourceManagerObject(pmResorceType).GetResourceSet(lcCulture, True, True)
        Dim lcKeyValuePairsList As New List(Of KeyValuePair(Of T, String))
        Dim lcEnumerator As IDictionaryEnumerator = lcResourceSet.GetEnumerator()
        While lcEnumerator.MoveNext()
            lcKeyValuePairsList.Add(New KeyValuePair(Of T, String)(
                                    CType(Convert.ChangeType(lcEnumerator.Key.ToString(), GetType(T)), T),
                                    CStr(lcEnumerator.Value)))
        End While
        Return lcKeyValuePairsList
    End Function

End Class
End Namespace
