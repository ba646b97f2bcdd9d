' Serves localized message strings from this assembly's embedded resources through one shared
' class, so callers read Messages.M0001 and similar properties instead of passing key strings
' around. Every string property goes through the shared ResourceManager property, which builds a
' single ResourceManager on first use and keeps it in a shared field for later calls. The shared
' Culture value is passed to each lookup. While it stays Nothing, lookups follow the calling
' thread's current UI culture. Nothing is cached at this level, so a change to Culture affects the
' very next property read made anywhere in the process.
Namespace My.Resources
    ''' <summary>
    ''' The class holds no instance state, because every member is shared. The debugger attribute
    ''' makes the debugger step over these accessors rather than into them.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")>
    Public Class Messages

#Region "=============================================== [Private] ==============================================="
        ''' <summary>
        ''' Holds the single ResourceManager once the ResourceManager property has built it. It
        ''' stays Nothing until then, and only that property's getter assigns it.
        ''' </summary>
        Private Shared resourceMan As System.Resources.ResourceManager
        ''' <summary>
        ''' Culture override handed to every GetString call. It defaults to Nothing, which makes
        ''' ResourceManager use the current thread's CurrentUICulture at the moment of each lookup.
        ''' </summary>
        Private Shared resourceCulture As System.Globalization.CultureInfo
#End Region

#Region "================================================ [Code] ================================================"
#Region "هذا الكود متولد بواسطة نظام StronglyTypedResourceBuilder"
        ''' <summary>
        ''' The Friend constructor stops code outside this assembly from creating instances. Since
        ''' every member is shared, an instance would carry no state of its own anyway.
        ''' </summary>
        Friend Sub New()
        End Sub

        ''' <summary>
        ''' The Advanced browsable state hides this property from ordinary IntelliSense listings. It
        ''' remains public and callable.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Shared ReadOnly Property ResourceManager() As System.Resources.ResourceManager
            Get
                ' The manager is built lazily, on the first read of any message property, not when
                ' the class is first touched.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' The base name must match the manifest name of the embedded .resources file
                    ' in this assembly. If it does not, GetString raises
                    ' MissingManifestResourceException on the first lookup rather than here,
                    ' because constructing a ResourceManager opens no resources yet.
                    resourceMan = New System.Resources.ResourceManager("Raldano.Daltedex.Resources.Messages", GetType(Messages).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' The backing field is shared, so setting Culture changes the language for every caller in
        ''' the process, not just the code that set it. Setting it back to Nothing restores
        ''' per-thread UI culture behavior.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Shared Property Culture() As System.Globalization.CultureInfo
            Get
                ' Returns the override exactly as stored. It does not report CurrentUICulture when
                ' the override is Nothing, so Nothing here means lookups follow each thread's UI
                ' culture.
                Return resourceCulture
            End Get
            Set
                ' Any CultureInfo is accepted, including one with no matching satellite resources.
                ' Lookups for such a culture fall back through its parent cultures to the neutral
                ' resources.
                resourceCulture = Value
            End Set
        End Property

        ''' <summary>
        ''' Each message property passes its own name as a string literal key. The literal, not the
        ''' property name, decides which resource entry is read. Renaming the property leaves the
        ''' key unchanged, while editing only the literal points the property at a different entry.
        ''' </summary>
        Public Shared ReadOnly Property M0001() As String
            Get
                ' Fallback example: with Culture set to fr-CA, the lookup tries fr-CA, then fr,
                ' then the neutral resources, and returns the first match found.
                Return ResourceManager.GetString("M0001", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0002() As String
            Get
                ' GetString returns Nothing when the key is absent from the whole fallback chain.
                ' Callers that concatenate or format this result should allow for Nothing.
                Return ResourceManager.GetString("M0002", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0004() As String
            Get
                ' The value is fetched again on every read. ResourceManager caches the resource
                ' sets it has loaded, so repeated reads repeat the key lookup but do not reload
                ' the resources.
                Return ResourceManager.GetString("M0004", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0005() As String
            Get
                ' If the stored entry for this key is not a string, GetString throws
                ' InvalidOperationException instead of converting the value.
                Return ResourceManager.GetString("M0005", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0006() As String
            Get
                Return ResourceManager.GetString("M0006", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0007() As String
            Get
                Return ResourceManager.GetString("M0007", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0008() As String
            Get
                Return ResourceManager.GetString("M0008", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0011() As String
            Get
                ' Key matching follows the manager's IgnoreCase setting, which keeps its default
                ' of False here. A lookup for "m0011" would therefore not find this entry.
                Return ResourceManager.GetString("M0011", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0012() As String
            Get
                Return ResourceManager.GetString("M0012", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0043() As String
            Get
                ' The text is returned exactly as stored in the resources. No formatting or
                ' substitution happens here, so filling in any placeholders is left to the caller.
                Return ResourceManager.GetString("M0043", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0044() As String
            Get
                Return ResourceManager.GetString("M0044", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0045() As String
            Get
                Return ResourceManager.GetString("M0045", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0046() As String
            Get
                Return ResourceManager.GetString("M0046", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0047() As String
            Get
                Return ResourceManager.GetString("M0047", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0048() As String
            Get
                Return ResourceManager.GetString("M0048", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0049() As String
            Get
                Return ResourceManager.GetString("M0049", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0050() As String
            Get
                Return ResourceManager.GetString("M0050", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0051() As String
            Get
                Return ResourceManager.GetString("M0051", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0052() As String
            Get
                Return ResourceManager.GetString("M0052", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0053() As String
            Get
                Return ResourceManager.GetString("M0053", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0054() As String
            Get
                Return ResourceManager.GetString("M0054", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0055() As String
            Get
                Return ResourceManager.GetString("M0055", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0056() As String
            Get
                Return ResourceManager.GetString("M0056", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0064() As String
            Get
                ' Like its neighbours, this getter reads the resourceCulture field directly rather
                ' than the Culture property. Any logic later added to the Culture getter would not
                ' affect these lookups.
                Return ResourceManager.GetString("M0064", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0065() As String
            Get
                Return ResourceManager.GetString("M0065", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0066() As String
            Get
                Return ResourceManager.GetString("M0066", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0067() As String
            Get
                Return ResourceManager.GetString("M0067", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0068() As String
            Get
                Return ResourceManager.GetString("M0068", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0069() As String
            Get
                Return ResourceManager.GetString("M0069", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0070() As String
            Get
                Return ResourceManager.GetString("M0070", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0071() As String
            Get
                Return ResourceManager.GetString("M0071", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0072() As String
            Get
                Return ResourceManager.GetString("M0072", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0073() As String
            Get
                Return ResourceManager.GetString("M0073", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0074() As String
            Get
                Return ResourceManager.GetString("M0074", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0075() As String
            Get
                Return ResourceManager.GetString("M0075", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0076() As String
            Get
                Return ResourceManager.GetString("M0076", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0077() As String
            Get
                Return ResourceManager.GetString("M0077", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0078() As String
            Get
                Return ResourceManager.GetString("M0078", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0079() As String
            Get
                Return ResourceManager.GetString("M0079", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0080() As String
            Get
                ' A new message needs both an entry in the embedded resources and a property in
                ' this same shape. The property alone compiles, but it returns Nothing until the
                ' entry exists.
                Return ResourceManager.GetString("M0080", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0081() As String
            Get
                Return ResourceManager.GetString("M0081", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0082() As String
            Get
                Return ResourceManager.GetString("M0082", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0083() As String
            Get
                Return ResourceManager.GetString("M0083", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0084() As String
            Get
                Return ResourceManager.GetString("M0084", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0085() As String
            Get
                Return ResourceManager.GetString("M0085", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0086() As String
            Get
                Return ResourceManager.GetString("M0086", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0087() As String
            Get
                Return ResourceManager.GetString("M0087", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0088() As String
            Get
                Return ResourceManager.GetString("M0088", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0089() As String
            Get
                Return ResourceManager.GetString("M0089", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0090() As String
            Get
                Return ResourceManager.GetString("M0090", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0091() As String
            Get
                Return ResourceManager.GetString("M0091", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0092() As String
            Get
                Return ResourceManager.GetString("M0092", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0093() As String
            Get
                Return ResourceManager.GetString("M0093", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0094() As String
            Get
                Return ResourceManager.GetString("M0094", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0095() As String
            Get
                Return ResourceManager.GetString("M0095", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0096() As String
            Get
                Return ResourceManager.GetString("M0096", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0097() As String
            Get
                Return ResourceManager.GetString("M0097", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0098() As String
            Get
                Return ResourceManager.GetString("M0098", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0099() As String
            Get
                Return ResourceManager.GetString("M0099", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0100() As String
            Get
                ' resourceCulture is read at the moment of each call. If another thread sets
                ' Culture between two reads of this property, the two reads can return text in
                ' different languages.
                Return ResourceManager.GetString("M0100", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0101() As String
            Get
                Return ResourceManager.GetString("M0101", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0102() As String
            Get
                Return ResourceManager.GetString("M0102", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0103() As String
            Get
                Return ResourceManager.GetString("M0103", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0104() As String
            Get
                Return ResourceManager.GetString("M0104", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0105() As String
            Get
                Return ResourceManager.GetString("M0105", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0106() As String
            Get
                Return ResourceManager.GetString("M0106", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0107() As String
            Get
                Return ResourceManager.GetString("M0107", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0108() As String
            Get
                Return ResourceManager.GetString("M0108", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0109() As String
            Get
                Return ResourceManager.GetString("M0109", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0110() As String
            Get
                Return ResourceManager.GetString("M0110", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0111() As String
            Get
                Return ResourceManager.GetString("M0111", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0112() As String
            Get
                Return ResourceManager.GetString("M0112", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0113() As String
            Get
                Return ResourceManager.GetString("M0113", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0114() As String
            Get
                Return ResourceManager.GetString("M0114", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0115() As String
            Get
                Return ResourceManager.GetString("M0115", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0116() As String
            Get
                Return ResourceManager.GetString("M0116", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0117() As String
            Get
                Return ResourceManager.GetString("M0117", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property M0118() As String
            Get
                ' Callers reference these properties by name. Removing or renaming a property
                ' breaks those callers at compile time, while removing only the resource entry
                ' shows up at run time as a Nothing result.
                Return ResourceManager.GetString("M0118", resourceCulture)
            End Get
        End Property
#End Region
#End Region

    End Class
End Namespace
