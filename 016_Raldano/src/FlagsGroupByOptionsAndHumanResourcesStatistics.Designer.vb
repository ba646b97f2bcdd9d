Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class Flags
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Daltedex.Resources.Flags", GetType(Flags).Assembly)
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
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property AttendaceSheet() As String
            Get
                Return ResourceManager.GetString("AttendaceSheet", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanApprove() As String
            Get
                Return ResourceManager.GetString("CanApprove", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanBlockHumanResources() As String
            Get
                Return ResourceManager.GetString("CanBlockHumanResources", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanBlockTimekeeping() As String
            Get
                Return ResourceManager.GetString("CanBlockTimekeeping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanCreditOffDay() As String
            Get
                Return ResourceManager.GetString("CanCreditOffDay", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanCreditPublicHoliday() As String
            Get
                Return ResourceManager.GetString("CanCreditPublicHoliday", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanEditArchivedEmployees() As String
            Get
                Return ResourceManager.GetString("CanEditArchivedEmployees", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanEditAttendanceHours() As String
            Get
                Return ResourceManager.GetString("CanEditAttendanceHours", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanEditVacations() As String
            Get
                Return ResourceManager.GetString("CanEditVacations", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanEditVacationsUsedInWF() As String
            Get
                Return ResourceManager.GetString("CanEditVacationsUsedInWF", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanMonitorAttendance() As String
            Get
                Return ResourceManager.GetString("CanMonitorAttendance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanPerformBlockedTransactions() As String
            Get
                Return ResourceManager.GetString("CanPerformBlockedTransactions", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanPostOvertime() As String
            Get
                Return ResourceManager.GetString("CanPostOvertime", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanPostVacations() As String
            Get
                Return ResourceManager.GetString("CanPostVacations", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanSaveEmployeePicture() As String
            Get
                Return ResourceManager.GetString("CanSaveEmployeePicture", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CanTerminate() As String
            Get
                Return ResourceManager.GetString("CanTerminate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property General() As String
            Get
                Return ResourceManager.GetString("General", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
    Friend Class GroupByOptions
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Daltedex.Resources.GroupByOptions", GetType(GroupByOptions).Assembly)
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
            Set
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
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
    Friend Class HumanResourcesStatisticsGroupTypes
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Daltedex.Resources.HumanResourcesStatisticsGroupTypes", GetType(HumanResourcesStatisticsGroupTypes).Assembly)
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
            Set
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
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
    Friend Class HumanResourcesStatisticsRowTypes
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Daltedex.Resources.HumanResourcesStatisticsRowTypes", GetType(HumanResourcesStatisticsRowTypes).Assembly)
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
            Set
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
        
        Friend Shared ReadOnly Property I38() As String
            Get
                Return ResourceManager.GetString("I38", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I39() As String
            Get
                Return ResourceManager.GetString("I39", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I40() As String
            Get
                Return ResourceManager.GetString("I40", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I41() As String
            Get
                Return ResourceManager.GetString("I41", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I42() As String
            Get
                Return ResourceManager.GetString("I42", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I43() As String
            Get
                Return ResourceManager.GetString("I43", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I44() As String
            Get
                Return ResourceManager.GetString("I44", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I45() As String
            Get
                Return ResourceManager.GetString("I45", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I46() As String
            Get
                Return ResourceManager.GetString("I46", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
