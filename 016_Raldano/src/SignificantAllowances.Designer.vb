Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class SignificantAllowances

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Daltedex.Resources.SignificantAllowances", GetType(SignificantAllowances).Assembly)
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

        Friend Shared ReadOnly Property BON() As String
            Get
                Return ResourceManager.GetString("BON", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BSD() As String
            Get
                Return ResourceManager.GetString("BSD", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IND() As String
            Get
                Return ResourceManager.GetString("IND", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MEL() As String
            Get
                Return ResourceManager.GetString("MEL", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OVT() As String
            Get
                Return ResourceManager.GetString("OVT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RSS() As String
            Get
                Return ResourceManager.GetString("RSS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RTX() As String
            Get
                Return ResourceManager.GetString("RTX", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SCH() As String
            Get
                Return ResourceManager.GetString("SCH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKT() As String
            Get
                Return ResourceManager.GetString("TKT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOT() As String
            Get
                Return ResourceManager.GetString("TOT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TRN() As String
            Get
                Return ResourceManager.GetString("TRN", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
