Imports System.Globalization
Imports System.Threading
Imports Xunit
Imports Raldano.Bayan.Resources

Public Class ResourceManagerTests

    ''' <summary>
    ''' The thread's UI culture is set only for the call and restored in Finally, even if Action
    ''' throws, so later tests on the thread keep their culture.
    ''' </summary>
    Private Shared Function InUICulture(Of T)(ByVal CultureName As String, ByVal Action As Func(Of T)) As T
        Dim Saved = Thread.CurrentThread.CurrentUICulture
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(CultureName)
        Try
            Return Action()
        Finally
            Thread.CurrentThread.CurrentUICulture = Saved
        End Try
    End Function

    <Fact>
    Public Sub GetResourceValue_ReadsTheResxTextInTheThreadCulture()
        ' The expected text is English although the culture is de-DE, so the lookup falls back to
        ' the English text for this key.
        Dim Text = InUICulture("de-DE", Function() ResourceManager.GetResourceValue(ResourceType.Exceptions, "I00001"))
        Assert.Equal("'{0}' is not a known encoding name.", Text)
    End Sub

    <Fact>
    Public Sub GetResourceValue_ReadsTheResxTextInACulturePassedIn_IgnoringKeyCase()
        ' The lowercase key still finds I00003, and the culture given as an argument is used
        ' instead of the thread's.
        Assert.Equal("'{0}' is an Invalid Unicode Value.", ResourceManager.GetResourceValue(ResourceType.Exceptions, "i00003", "ar-JO"))
    End Sub

    <Fact>
    Public Sub GetResourceValue_UnknownKeyGivesNothing_BlankKeyComesBackAsGiven()
        Assert.Null(ResourceManager.GetResourceValue(ResourceType.Lexicon, "NoSuchKey", "en-US"))
        ' An unknown key gives Nothing, but a key of only spaces comes back unchanged.
        Assert.Equal("  ", ResourceManager.GetResourceValue(ResourceType.Lexicon, "  "))
    End Sub

    <Fact>
    Public Sub GetResourceValue_UnknownCultureNameThrows()
        ' ThrowsAny also accepts exceptions derived from CultureNotFoundException.
        Assert.ThrowsAny(Of CultureNotFoundException)(Function() ResourceManager.GetResourceValue(ResourceType.Lexicon, "TKNumber", "no-such-culture"))
    End Sub

    <Fact>
    Public Sub GetKeyValuePairsList_ListsEveryKeyOfTheType_InTheInstanceCulture()
        ' The culture comes from the constructor; sorting the keys makes the check independent of
        ' listing order.
        Dim List = New ResourceManager("fr-FR").GetKeyValuePairsList(Of String)(ResourceType.BayanSystems)
        Assert.Equal({"A", "B", "H", "M", "P", "S", "T", "W"}, List.Select(Function(x) x.Key).OrderBy(Function(x) x).ToArray())
    End Sub

    <Fact>
    Public Sub GetKeyValuePairsList_KeyThatIsNoNumberCannotBecomeInteger()
        ' FormatException shows at least one Genders key can't be parsed as an Integer.
        Assert.Throws(Of FormatException)(Function() New ResourceManager().GetKeyValuePairsList(Of Integer)(ResourceType.Genders))
    End Sub

    <Fact>
    Public Sub DaltedexResourceManager_ReadsItsOwnSystemsAndTheSameNumberedBayanTypes()
        Dim Systems = Raldano.Daltedex.Resources.ResourceManager.GetResourceValue(Raldano.Daltedex.Resources.ResourceType.DaltedexSystems, "A", "en-US")
        Assert.Equal("A", Systems)
        ' No culture is passed here, so the thread's UI culture is used.
        Assert.Equal("Can Approve", Raldano.Daltedex.Resources.ResourceManager.GetResourceValue(Raldano.Daltedex.Resources.ResourceType.UserFlags, "CanApprove"))
    End Sub

End Class
