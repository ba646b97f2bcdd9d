Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class Options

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Bayan.Resources.Options", GetType(Options).Assembly)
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

        Friend Shared ReadOnly Property I15() As String
            Get
                Return ResourceManager.GetString("I15", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I16() As String
            Get
                Return ResourceManager.GetString("I16", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I17() As String
            Get
                Return ResourceManager.GetString("I17", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I18() As String
            Get
                Return ResourceManager.GetString("I18", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I19() As String
            Get
                Return ResourceManager.GetString("I19", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I20() As String
            Get
                Return ResourceManager.GetString("I20", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I21() As String
            Get
                Return ResourceManager.GetString("I21", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I22() As String
            Get
                Return ResourceManager.GetString("I22", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I23() As String
            Get
                Return ResourceManager.GetString("I23", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I24() As String
            Get
                Return ResourceManager.GetString("I24", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I25() As String
            Get
                Return ResourceManager.GetString("I25", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I26() As String
            Get
                Return ResourceManager.GetString("I26", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I27() As String
            Get
                Return ResourceManager.GetString("I27", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I28() As String
            Get
                Return ResourceManager.GetString("I28", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I29() As String
            Get
                Return ResourceManager.GetString("I29", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I30() As String
            Get
                Return ResourceManager.GetString("I30", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I31() As String
            Get
                Return ResourceManager.GetString("I31", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I32() As String
            Get
                Return ResourceManager.GetString("I32", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I33() As String
            Get
                Return ResourceManager.GetString("I33", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I34() As String
            Get
                Return ResourceManager.GetString("I34", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I35() As String
            Get
                Return ResourceManager.GetString("I35", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I36() As String
            Get
                Return ResourceManager.GetString("I36", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property I37() As String
            Get
                Return ResourceManager.GetString("I37", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
