Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Class AttendenceSheetViews

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Daltedex.Resources.AttendenceSheetViews", GetType(AttendenceSheetViews).Assembly)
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

        Friend Shared ReadOnly Property V1() As String
            Get
                Return ResourceManager.GetString("V1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V10() As String
            Get
                Return ResourceManager.GetString("V10", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V11() As String
            Get
                Return ResourceManager.GetString("V11", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V12() As String
            Get
                Return ResourceManager.GetString("V12", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V13() As String
            Get
                Return ResourceManager.GetString("V13", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V14() As String
            Get
                Return ResourceManager.GetString("V14", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V2() As String
            Get
                Return ResourceManager.GetString("V2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V3() As String
            Get
                Return ResourceManager.GetString("V3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V4() As String
            Get
                Return ResourceManager.GetString("V4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V5() As String
            Get
                Return ResourceManager.GetString("V5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V6() As String
            Get
                Return ResourceManager.GetString("V6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V7() As String
            Get
                Return ResourceManager.GetString("V7", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V8() As String
            Get
                Return ResourceManager.GetString("V8", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property V9() As String
            Get
                Return ResourceManager.GetString("V9", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
