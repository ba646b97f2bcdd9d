Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class WFRequestTypes

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Bayan.Resources.WFRequestTypes", GetType(WFRequestTypes).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property I01() As String
            Get
                Return ResourceManager.GetString("I01", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I02() As String
            Get
                Return ResourceManager.GetString("I02", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I03() As String
            Get
                Return ResourceManager.GetString("I03", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I04() As String
            Get
                Return ResourceManager.GetString("I04", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I05() As String
            Get
                Return ResourceManager.GetString("I05", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I06() As String
            Get
                Return ResourceManager.GetString("I06", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I07() As String
            Get
                Return ResourceManager.GetString("I07", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I08() As String
            Get
                Return ResourceManager.GetString("I08", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I09() As String
            Get
                Return ResourceManager.GetString("I09", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I10() As String
            Get
                Return ResourceManager.GetString("I10", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I11() As String
            Get
                Return ResourceManager.GetString("I11", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I12() As String
            Get
                Return ResourceManager.GetString("I12", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I13() As String
            Get
                Return ResourceManager.GetString("I13", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I14() As String
            Get
                Return ResourceManager.GetString("I14", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
