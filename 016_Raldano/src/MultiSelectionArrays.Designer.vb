Namespace My.Resources
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class MultiSelectionArrays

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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Daltedex.Resources.MultiSelectionArrays", GetType(MultiSelectionArrays).Assembly)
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

    Friend Shared ReadOnly Property I04() As String
        Get
            Return ResourceManager.GetString("I04", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property I08() As String
        Get
            Return ResourceManager.GetString("I08", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property I1024() As String
        Get
            Return ResourceManager.GetString("I1024", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property I128() As String
        Get
            Return ResourceManager.GetString("I128", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property I16() As String
        Get
            Return ResourceManager.GetString("I16", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property I16384() As String
        Get
            Return ResourceManager.GetString("I16384", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property I2048() As String
        Get
            Return ResourceManager.GetString("I2048", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property I256() As String
        Get
            Return ResourceManager.GetString("I256", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property I32() As String
        Get
            Return ResourceManager.GetString("I32", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property I4096() As String
        Get
            Return ResourceManager.GetString("I4096", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property I512() As String
        Get
            Return ResourceManager.GetString("I512", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property I64() As String
        Get
            Return ResourceManager.GetString("I64", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property I8192() As String
        Get
            Return ResourceManager.GetString("I8192", resourceCulture)
        End Get
    End Property
End Class
End Namespace
