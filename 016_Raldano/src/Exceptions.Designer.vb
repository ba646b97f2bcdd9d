Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Exceptions
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Daltedex.Resources.Exceptions", GetType(Exceptions).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to '{0}' is not a known encoding name..
        '''</summary>
        Friend Shared ReadOnly Property I00001() As String
            Get
                Return ResourceManager.GetString("I00001", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to '{0}' : The given buffer is not big enough to hold the encoded byte(s)..
        '''</summary>
        Friend Shared ReadOnly Property I00002() As String
            Get
                Return ResourceManager.GetString("I00002", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to '{0}' is an Invalid Unicode Value..
        '''</summary>
        Friend Shared ReadOnly Property I00003() As String
            Get
                Return ResourceManager.GetString("I00003", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to '{0}' is Invalid UTF-8 Code Point.
        '''</summary>
        Friend Shared ReadOnly Property I00004() As String
            Get
                Return ResourceManager.GetString("I00004", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to '{0}' : An invalid { sequence has been found, with no matching }. Please, correct the string and try again..
        '''</summary>
        Friend Shared ReadOnly Property I00005() As String
            Get
                Return ResourceManager.GetString("I00005", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to An invalid escape sequence is found in the string at position {0}..
        '''</summary>
        Friend Shared ReadOnly Property I00007() As String
            Get
                Return ResourceManager.GetString("I00007", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to Integer..
        '''</summary>
        Friend Shared ReadOnly Property I00008() As String
            Get
                Return ResourceManager.GetString("I00008", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains an overflow pattern. Converting the string into Integer results in overflow..
        '''</summary>
        Friend Shared ReadOnly Property I00009() As String
            Get
                Return ResourceManager.GetString("I00009", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to Long..
        '''</summary>
        Friend Shared ReadOnly Property I00010() As String
            Get
                Return ResourceManager.GetString("I00010", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains an overflow pattern. Converting the string into Long results in overflow..
        '''</summary>
        Friend Shared ReadOnly Property I00011() As String
            Get
                Return ResourceManager.GetString("I00011", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to UInteger..
        '''</summary>
        Friend Shared ReadOnly Property I00012() As String
            Get
                Return ResourceManager.GetString("I00012", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains an overflow pattern. Converting the string into UInteger results in overflow..
        '''</summary>
        Friend Shared ReadOnly Property I00013() As String
            Get
                Return ResourceManager.GetString("I00013", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to ULong..
        '''</summary>
        Friend Shared ReadOnly Property I00014() As String
            Get
                Return ResourceManager.GetString("I00014", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains an overflow pattern. Converting the string into ULong results in overflow..
        '''</summary>
        Friend Shared ReadOnly Property I00015() As String
            Get
                Return ResourceManager.GetString("I00015", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to Byte..
        '''</summary>
        Friend Shared ReadOnly Property I00016() As String
            Get
                Return ResourceManager.GetString("I00016", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains an overflow pattern. Converting the string into Byte results in overflow..
        '''</summary>
        Friend Shared ReadOnly Property I00017() As String
            Get
                Return ResourceManager.GetString("I00017", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to SByte..
        '''</summary>
        Friend Shared ReadOnly Property I00018() As String
            Get
                Return ResourceManager.GetString("I00018", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains an overflow pattern. Converting the string into SByte results in overflow..
        '''</summary>
        Friend Shared ReadOnly Property I00019() As String
            Get
                Return ResourceManager.GetString("I00019", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to Short..
        '''</summary>
        Friend Shared ReadOnly Property I00020() As String
            Get
                Return ResourceManager.GetString("I00020", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains an overflow pattern. Converting the string into Short results in overflow..
        '''</summary>
        Friend Shared ReadOnly Property I00021() As String
            Get
                Return ResourceManager.GetString("I00021", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to UShort..
        '''</summary>
        Friend Shared ReadOnly Property I00022() As String
            Get
                Return ResourceManager.GetString("I00022", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains an overflow pattern. Converting the string into UShort results in overflow..
        '''</summary>
        Friend Shared ReadOnly Property I00023() As String
            Get
                Return ResourceManager.GetString("I00023", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to Decimal..
        '''</summary>
        Friend Shared ReadOnly Property I00024() As String
            Get
                Return ResourceManager.GetString("I00024", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains an overflow pattern. Converting the string into Decimal results in overflow..
        '''</summary>
        Friend Shared ReadOnly Property I00025() As String
            Get
                Return ResourceManager.GetString("I00025", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid Syntax : The given string seems to be not a decimal value..
        '''</summary>
        Friend Shared ReadOnly Property I00026() As String
            Get
                Return ResourceManager.GetString("I00026", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to Single..
        '''</summary>
        Friend Shared ReadOnly Property I00027() As String
            Get
                Return ResourceManager.GetString("I00027", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains an overflow pattern. Converting the string into Single results in overflow..
        '''</summary>
        Friend Shared ReadOnly Property I00028() As String
            Get
                Return ResourceManager.GetString("I00028", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to Double..
        '''</summary>
        Friend Shared ReadOnly Property I00029() As String
            Get
                Return ResourceManager.GetString("I00029", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains an overflow pattern. Converting the string into Double results in overflow..
        '''</summary>
        Friend Shared ReadOnly Property I00030() As String
            Get
                Return ResourceManager.GetString("I00030", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string given is not recognized to be a valid logical value..
        '''</summary>
        Friend Shared ReadOnly Property I00031() As String
            Get
                Return ResourceManager.GetString("I00031", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to One or more characters are discovered that does not match any of the known escape sequences..
        '''</summary>
        Friend Shared ReadOnly Property I00032() As String
            Get
                Return ResourceManager.GetString("I00032", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to Unicode character..
        '''</summary>
        Friend Shared ReadOnly Property I00033() As String
            Get
                Return ResourceManager.GetString("I00033", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains an overflow pattern. Converting the string into Unicode character results in overflow..
        '''</summary>
        Friend Shared ReadOnly Property I00034() As String
            Get
                Return ResourceManager.GetString("I00034", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Only {0} characters are available.
        '''  One or more characters are discovered that does not match any of the known Unicode binary control sequences..
        '''</summary>
        Friend Shared ReadOnly Property I00035() As String
            Get
                Return ResourceManager.GetString("I00035", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to '{0}' hex has an invalid value : '{1}' cannot be represented in UTF8 format..
        '''</summary>
        Friend Shared ReadOnly Property I00036() As String
            Get
                Return ResourceManager.GetString("I00036", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to '|u' or '|U' escape sequences must always be followed by 4 and 8 digits respectively without any gap in between..
        '''</summary>
        Friend Shared ReadOnly Property I00037() As String
            Get
                Return ResourceManager.GetString("I00037", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid Syntax : The given string seems to be not an hexadecimal value..
        '''</summary>
        Friend Shared ReadOnly Property I00038() As String
            Get
                Return ResourceManager.GetString("I00038", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to '{0}' is not a known encoding name..
        '''</summary>
        Friend Shared ReadOnly Property I00039() As String
            Get
                Return ResourceManager.GetString("I00039", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid Syntax : The given string seems to be not an octal value..
        '''</summary>
        Friend Shared ReadOnly Property I00040() As String
            Get
                Return ResourceManager.GetString("I00040", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to Octal..
        '''</summary>
        Friend Shared ReadOnly Property I00041() As String
            Get
                Return ResourceManager.GetString("I00041", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A non-digit character is discovered while converting the string &quot;{0}&quot; to Binary..
        '''</summary>
        Friend Shared ReadOnly Property I00042() As String
            Get
                Return ResourceManager.GetString("I00042", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Shared ReadOnly Property I00043() As String
            Get
                Return ResourceManager.GetString("I00043", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Null cannot be used as source..
        '''</summary>
        Friend Shared ReadOnly Property I00044() As String
            Get
                Return ResourceManager.GetString("I00044", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Null cannot be used as destination..
        '''</summary>
        Friend Shared ReadOnly Property I00045() As String
            Get
                Return ResourceManager.GetString("I00045", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Null cannot be used as Buffer..
        '''</summary>
        Friend Shared ReadOnly Property I00046() As String
            Get
                Return ResourceManager.GetString("I00046", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Length cannot be zero or negative for indexing purpose..
        '''</summary>
        Friend Shared ReadOnly Property I00047() As String
            Get
                Return ResourceManager.GetString("I00047", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given arguments are not in proper order. First argument should be greater than the second argument..
        '''</summary>
        Friend Shared ReadOnly Property I00048() As String
            Get
                Return ResourceManager.GetString("I00048", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Either one of the arguments is computed to be Unpaired or both the given arguments are Zero.
        '''  But these argument must be either Even numbers or Odd numbers of same parity..
        '''</summary>
        Friend Shared ReadOnly Property I00049() As String
            Get
                Return ResourceManager.GetString("I00049", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Both the arguments must be Even numbers of same parity..
        '''</summary>
        Friend Shared ReadOnly Property I00050() As String
            Get
                Return ResourceManager.GetString("I00050", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Both the arguments must be Odd numbers of same parity..
        '''</summary>
        Friend Shared ReadOnly Property I00051() As String
            Get
                Return ResourceManager.GetString("I00051", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Arguments should not be Negative..
        '''</summary>
        Friend Shared ReadOnly Property I00052() As String
            Get
                Return ResourceManager.GetString("I00052", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string cannot be null. Please, provide a valie string..
        '''</summary>
        Friend Shared ReadOnly Property I00053() As String
            Get
                Return ResourceManager.GetString("I00053", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string should represent a Natural Number..
        '''</summary>
        Friend Shared ReadOnly Property I00054() As String
            Get
                Return ResourceManager.GetString("I00054", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains an overflow pattern. Even though the string contains only NUMBER(S), it is not possible to convert it into Natural Number. So, please choose the right Value Type to represent the string..
        '''</summary>
        Friend Shared ReadOnly Property I00055() As String
            Get
                Return ResourceManager.GetString("I00055", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The array does not contain any values with provided value type..
        '''</summary>
        Friend Shared ReadOnly Property I00056() As String
            Get
                Return ResourceManager.GetString("I00056", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string should represent either an Even or an Odd number..
        '''</summary>
        Friend Shared ReadOnly Property I00057() As String
            Get
                Return ResourceManager.GetString("I00057", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Source length cannot be negative..
        '''</summary>
        Friend Shared ReadOnly Property I00058() As String
            Get
                Return ResourceManager.GetString("I00058", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Destination length cannot be negative..
        '''</summary>
        Friend Shared ReadOnly Property I00059() As String
            Get
                Return ResourceManager.GetString("I00059", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Search Index must be greater than or equal to ZERO..
        '''</summary>
        Friend Shared ReadOnly Property I00060() As String
            Get
                Return ResourceManager.GetString("I00060", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Both the arguments must be different from zero..
        '''</summary>
        Friend Shared ReadOnly Property I00061() As String
            Get
                Return ResourceManager.GetString("I00061", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given unmanaged address is invalid. This address seems to be not pointing any memory location..
        '''</summary>
        Friend Shared ReadOnly Property I00062() As String
            Get
                Return ResourceManager.GetString("I00062", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given unmanaged address is NULL. This address doesn&apos;t points any valid memory location..
        '''</summary>
        Friend Shared ReadOnly Property I00063() As String
            Get
                Return ResourceManager.GetString("I00063", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given unmanaged memory block is not large enough to hold the given value type..
        '''</summary>
        Friend Shared ReadOnly Property I00064() As String
            Get
                Return ResourceManager.GetString("I00064", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Both the source size and destination size should be same for a complete copy process..
        '''</summary>
        Friend Shared ReadOnly Property I00065() As String
            Get
                Return ResourceManager.GetString("I00065", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The buffer used for X-Orring should be smaller than the sizes of source or destination or both..
        '''</summary>
        Friend Shared ReadOnly Property I00066() As String
            Get
                Return ResourceManager.GetString("I00066", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The action cannot be completed successfully, annoymous funcion/action given cannot be null..
        '''</summary>
        Friend Shared ReadOnly Property I00067() As String
            Get
                Return ResourceManager.GetString("I00067", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Both the arguments should not be same..
        '''</summary>
        Friend Shared ReadOnly Property I00068() As String
            Get
                Return ResourceManager.GetString("I00068", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Zero is not allowed..
        '''</summary>
        Friend Shared ReadOnly Property I00069() As String
            Get
                Return ResourceManager.GetString("I00069", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Empty string is not allowed. Value must be specified for the string..
        '''</summary>
        Friend Shared ReadOnly Property I00070() As String
            Get
                Return ResourceManager.GetString("I00070", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Buffer size should be a POWER of TWO for some performance reasons..
        '''</summary>
        Friend Shared ReadOnly Property I00071() As String
            Get
                Return ResourceManager.GetString("I00071", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The buffer provided should be either EMPTY or minimum of one char is required to use this method..
        '''</summary>
        Friend Shared ReadOnly Property I00072() As String
            Get
                Return ResourceManager.GetString("I00072", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The value given is invalid. Value Type given not supported..
        '''</summary>
        Friend Shared ReadOnly Property I00073() As String
            Get
                Return ResourceManager.GetString("I00073", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to This value type is not supported.
        '''  Please, choose the value types as specified in the documentation..
        '''</summary>
        Friend Shared ReadOnly Property I00074() As String
            Get
                Return ResourceManager.GetString("I00074", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Length of at least one character or digit should be specified..
        '''</summary>
        Friend Shared ReadOnly Property I00075() As String
            Get
                Return ResourceManager.GetString("I00075", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to At least one first name should be given. But, zero name was given..
        '''</summary>
        Friend Shared ReadOnly Property I00076() As String
            Get
                Return ResourceManager.GetString("I00076", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to More than one configurations was found for the given key..
        '''</summary>
        Friend Shared ReadOnly Property I00077() As String
            Get
                Return ResourceManager.GetString("I00077", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The key used to retrieve configuration value was not found. Invalid key..
        '''</summary>
        Friend Shared ReadOnly Property I00078() As String
            Get
                Return ResourceManager.GetString("I00078", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The lower and upper bounds specified for {&quot;{0}&quot;} seems to be in wrong order..
        '''</summary>
        Friend Shared ReadOnly Property I00079() As String
            Get
                Return ResourceManager.GetString("I00079", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Either of the arguments provided cannot be a negative value. Both of them should be zero or POsitives..
        '''</summary>
        Friend Shared ReadOnly Property I00080() As String
            Get
                Return ResourceManager.GetString("I00080", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string cannot be parsed as the corresponding value type is not known..
        '''</summary>
        Friend Shared ReadOnly Property I00081() As String
            Get
                Return ResourceManager.GetString("I00081", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The argument as Date/Time value has already passed. Please provide a value in future..
        '''</summary>
        Friend Shared ReadOnly Property I00082() As String
            Get
                Return ResourceManager.GetString("I00082", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given DATE value from the string is invalid..
        '''</summary>
        Friend Shared ReadOnly Property I00083() As String
            Get
                Return ResourceManager.GetString("I00083", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given TIME value from the string is invalid..
        '''</summary>
        Friend Shared ReadOnly Property I00084() As String
            Get
                Return ResourceManager.GetString("I00084", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The specified path seems to be INVALID or The file in the path may not EXIST..
        '''</summary>
        Friend Shared ReadOnly Property I00085() As String
            Get
                Return ResourceManager.GetString("I00085", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The current interger value could not be converted to equivalent Enumerable since their is MISMATCH..
        '''</summary>
        Friend Shared ReadOnly Property I00086() As String
            Get
                Return ResourceManager.GetString("I00086", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The action requires either of the arguments to be negative but not both arguments can to be positive or negative..
        '''</summary>
        Friend Shared ReadOnly Property I00087() As String
            Get
                Return ResourceManager.GetString("I00087", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Both the arguments given seems to be not Fractions..
        '''</summary>
        Friend Shared ReadOnly Property I00088() As String
            Get
                Return ResourceManager.GetString("I00088", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Atleast one of the argument should a Fraction but both the given arguments seem to be Whole Numbers..
        '''</summary>
        Friend Shared ReadOnly Property I00089() As String
            Get
                Return ResourceManager.GetString("I00089", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string cannot be represented as a fraction..
        '''</summary>
        Friend Shared ReadOnly Property I00090() As String
            Get
                Return ResourceManager.GetString("I00090", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Unable to find the last index of the given character in the string..
        '''</summary>
        Friend Shared ReadOnly Property I00091() As String
            Get
                Return ResourceManager.GetString("I00091", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The extension used to identify the file format of path is INVALID. This extension is not found in DB or ought to be eraneous..
        '''</summary>
        Friend Shared ReadOnly Property I00092() As String
            Get
                Return ResourceManager.GetString("I00092", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Either we (OR) The database doesn&apos;t contain information about this extension of a file format..
        '''</summary>
        Friend Shared ReadOnly Property I00093() As String
            Get
                Return ResourceManager.GetString("I00093", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to There are no file formats associated with this extension in our DB..
        '''</summary>
        Friend Shared ReadOnly Property I00094() As String
            Get
                Return ResourceManager.GetString("I00094", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string is not a valid non-scalar value type..
        '''</summary>
        Friend Shared ReadOnly Property I00095() As String
            Get
                Return ResourceManager.GetString("I00095", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The type of the argument could not be identified..
        '''</summary>
        Friend Shared ReadOnly Property I00096() As String
            Get
                Return ResourceManager.GetString("I00096", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given module types seem to be invalid..
        '''</summary>
        Friend Shared ReadOnly Property I00097() As String
            Get
                Return ResourceManager.GetString("I00097", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Cannot perform the action even after reaching max trails..
        '''</summary>
        Friend Shared ReadOnly Property I00098() As String
            Get
                Return ResourceManager.GetString("I00098", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Can&apos;t merge two strings whith different case, try match the strings cases before you merge..
        '''</summary>
        Friend Shared ReadOnly Property I00099() As String
            Get
                Return ResourceManager.GetString("I00099", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string cannot be a representation of any kind of POINT..
        '''</summary>
        Friend Shared ReadOnly Property I00100() As String
            Get
                Return ResourceManager.GetString("I00100", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The argument length is negative, and it is IMPOSSIBLE..
        '''</summary>
        Friend Shared ReadOnly Property I00101() As String
            Get
                Return ResourceManager.GetString("I00101", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string is too short to be parsed. Please check the type of the given string and try again..
        '''</summary>
        Friend Shared ReadOnly Property I00102() As String
            Get
                Return ResourceManager.GetString("I00102", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string is too large to be parsed. Please check the type of the given string and try again..
        '''</summary>
        Friend Shared ReadOnly Property I00103() As String
            Get
                Return ResourceManager.GetString("I00103", resourceCulture)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized string similar to The argument length is too big, and it is IMPOSSIBLE..
        '''</summary>
        Friend Shared ReadOnly Property I00104() As String
            Get
                Return ResourceManager.GetString("I00104", resourceCulture)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized string similar to The digit limit of the argument and the given argument does not match. Please make sure that both matches to avoid odd behaviours...
        '''</summary>
        Friend Shared ReadOnly Property I00105() As String
            Get
                Return ResourceManager.GetString("I00105", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string length is 0. Invalid argument..
        '''</summary>
        Friend Shared ReadOnly Property I00106() As String
            Get
                Return ResourceManager.GetString("I00106", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The value provided is not applicable with current format. Please check the format of the given value argument and try again..
        '''</summary>
        Friend Shared ReadOnly Property I00107() As String
            Get
                Return ResourceManager.GetString("I00107", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string is not a valid DNA instruction..
        '''</summary>
        Friend Shared ReadOnly Property I00108() As String
            Get
                Return ResourceManager.GetString("I00108", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string could not be converted to single char..
        '''</summary>
        Friend Shared ReadOnly Property I00109() As String
            Get
                Return ResourceManager.GetString("I00109", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The Argument is not properly terminated..
        '''</summary>
        Friend Shared ReadOnly Property I00110() As String
            Get
                Return ResourceManager.GetString("I00110", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The length of the argument is not even. The argument length must be an even number..
        '''</summary>
        Friend Shared ReadOnly Property I00111() As String
            Get
                Return ResourceManager.GetString("I00111", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The current string does not contain any characters which could be represented as natural number..
        '''</summary>
        Friend Shared ReadOnly Property I00112() As String
            Get
                Return ResourceManager.GetString("I00112", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The current string does not contain any characters which could be represented as real number..
        '''</summary>
        Friend Shared ReadOnly Property I00113() As String
            Get
                Return ResourceManager.GetString("I00113", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The current string does not contain any characters which could be represented as whole number..
        '''</summary>
        Friend Shared ReadOnly Property I00114() As String
            Get
                Return ResourceManager.GetString("I00114", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The current string does not contain any characters which could be represented as integer..
        '''</summary>
        Friend Shared ReadOnly Property I00115() As String
            Get
                Return ResourceManager.GetString("I00115", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The current string does not contain any characters which could be represented as fixed point value (Fraction)..
        '''</summary>
        Friend Shared ReadOnly Property I00116() As String
            Get
                Return ResourceManager.GetString("I00116", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Given number is not applicable an argument for finite sets..
        '''</summary>
        Friend Shared ReadOnly Property I00117() As String
            Get
                Return ResourceManager.GetString("I00117", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string must contain a hint to represent a number as real number, otherwise the value will be considered as an integer..
        '''</summary>
        Friend Shared ReadOnly Property I00118() As String
            Get
                Return ResourceManager.GetString("I00118", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Only 52 bits are used to represent the fraction value in IEEE-754 standard. But the fraction gievn seems to have much larger number of bits to represent its value..
        '''</summary>
        Friend Shared ReadOnly Property I00119() As String
            Get
                Return ResourceManager.GetString("I00119", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given combination doesn&apos;t have enough entropy..
        '''</summary>
        Friend Shared ReadOnly Property I00120() As String
            Get
                Return ResourceManager.GetString("I00120", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Negative Combinations cannot be possible. Input must be a positive value..
        '''</summary>
        Friend Shared ReadOnly Property I00121() As String
            Get
                Return ResourceManager.GetString("I00121", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given exponent value is both negative and a fraction number. This is not allowed..
        '''</summary>
        Friend Shared ReadOnly Property I00122() As String
            Get
                Return ResourceManager.GetString("I00122", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Zero cannot be greater than the given number to find the possible combinations..
        '''</summary>
        Friend Shared ReadOnly Property I00123() As String
            Get
                Return ResourceManager.GetString("I00123", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to This case is too large to be computed in the cuurent computer. Please, choose a smaller case and retry..
        '''</summary>
        Friend Shared ReadOnly Property I00124() As String
            Get
                Return ResourceManager.GetString("I00124", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to At least one string must be greater than the threshold. But this condition fails; all strings are short than the threshold..
        '''</summary>
        Friend Shared ReadOnly Property I00125() As String
            Get
                Return ResourceManager.GetString("I00125", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The required sub string is not found in the given string at the given position or in the given set of strings... Please, double check and pass the valur again to the program..
        '''</summary>
        Friend Shared ReadOnly Property I00126() As String
            Get
                Return ResourceManager.GetString("I00126", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The currently given number overflows the current range set for the relevant format..
        '''</summary>
        Friend Shared ReadOnly Property I00127() As String
            Get
                Return ResourceManager.GetString("I00127", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string contains only white spaces..
        '''</summary>
        Friend Shared ReadOnly Property I00128() As String
            Get
                Return ResourceManager.GetString("I00128", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The given string is not in a proper format to be parsed as required value type. Recheck the string and pass it as a right value..
        '''</summary>
        Friend Shared ReadOnly Property I00129() As String
            Get
                Return ResourceManager.GetString("I00129", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid Character. A Lower or Upper Case English character, a DIGIT, an Apostrophe or a white space was expected..
        '''</summary>
        Friend Shared ReadOnly Property I00130() As String
            Get
                Return ResourceManager.GetString("I00130", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Near (Previous 15 chars): &quot;{0}&quot;, Current: &quot;{1}&quot;, Position: &quot;{2}&quot;.
        '''</summary>
        Friend Shared ReadOnly Property I00131() As String
            Get
                Return ResourceManager.GetString("I00131", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid Text Culture: or Maybe, the text formatting has problem?.
        '''</summary>
        Friend Shared ReadOnly Property I00132() As String
            Get
                Return ResourceManager.GetString("I00132", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The current string doesn&apos;t have any supplimentary value to be added to current..
        '''</summary>
        Friend Shared ReadOnly Property I00133() As String
            Get
                Return ResourceManager.GetString("I00133", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to An invalid hint is found in the string. A valid closed form placeholder for a state must always starts with a % (percentage) symbol followed by terminated by a } (closed curly bracket)..
        '''</summary>
        Friend Shared ReadOnly Property I00134() As String
            Get
                Return ResourceManager.GetString("I00134", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to An invalid placeholder is specified in the format string..
        '''</summary>
        Friend Shared ReadOnly Property I00135() As String
            Get
                Return ResourceManager.GetString("I00135", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The format string doesn&apos;t seems to have any placeholders which could be substituted with the corresponding value. Please, check the format string once again..
        '''</summary>
        Friend Shared ReadOnly Property I00136() As String
            Get
                Return ResourceManager.GetString("I00136", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting numeric expression, found as word..
        '''</summary>
        Friend Shared ReadOnly Property I00137() As String
            Get
                Return ResourceManager.GetString("I00137", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting numeric expression, found as alphabet..
        '''</summary>
        Friend Shared ReadOnly Property I00138() As String
            Get
                Return ResourceManager.GetString("I00138", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting numeric expression, found as term..
        '''</summary>
        Friend Shared ReadOnly Property I00139() As String
            Get
                Return ResourceManager.GetString("I00139", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting numeric expression, found as looping member..
        '''</summary>
        Friend Shared ReadOnly Property I00140() As String
            Get
                Return ResourceManager.GetString("I00140", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting numeric expression, found as coverting into upper case..
        '''</summary>
        Friend Shared ReadOnly Property I00141() As String
            Get
                Return ResourceManager.GetString("I00141", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting numeric expression, found as converting into lower case..
        '''</summary>
        Friend Shared ReadOnly Property I00142() As String
            Get
                Return ResourceManager.GetString("I00142", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting numeric expression; found as converting into List Character Array..
        '''</summary>
        Friend Shared ReadOnly Property I00143() As String
            Get
                Return ResourceManager.GetString("I00143", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting numeric expression, found as separator..
        '''</summary>
        Friend Shared ReadOnly Property I00144() As String
            Get
                Return ResourceManager.GetString("I00144", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting alphabet, found as integer..
        '''</summary>
        Friend Shared ReadOnly Property I00145() As String
            Get
                Return ResourceManager.GetString("I00145", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting alphabet, found as natural..
        '''</summary>
        Friend Shared ReadOnly Property I00146() As String
            Get
                Return ResourceManager.GetString("I00146", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting alphabet, found as a number..
        '''</summary>
        Friend Shared ReadOnly Property I00147() As String
            Get
                Return ResourceManager.GetString("I00147", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting alphabet, found as word member..
        '''</summary>
        Friend Shared ReadOnly Property I00148() As String
            Get
                Return ResourceManager.GetString("I00148", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting alphabet, found as a return member..
        '''</summary>
        Friend Shared ReadOnly Property I00149() As String
            Get
                Return ResourceManager.GetString("I00149", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting alphabet, found as looping member..
        '''</summary>
        Friend Shared ReadOnly Property I00150() As String
            Get
                Return ResourceManager.GetString("I00150", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting alphabet, found as to be converted into upper case..
        '''</summary>
        Friend Shared ReadOnly Property I00151() As String
            Get
                Return ResourceManager.GetString("I00151", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting alphabet, found as to be converted into lower case..
        '''</summary>
        Friend Shared ReadOnly Property I00152() As String
            Get
                Return ResourceManager.GetString("I00152", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting alphabet, found as to be converted into character array..
        '''</summary>
        Friend Shared ReadOnly Property I00153() As String
            Get
                Return ResourceManager.GetString("I00153", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting alphabet, found as a separator..
        '''</summary>
        Friend Shared ReadOnly Property I00154() As String
            Get
                Return ResourceManager.GetString("I00154", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Expecting numeric expression, found as a date time group..
        '''</summary>
        Friend Shared ReadOnly Property I00155() As String
            Get
                Return ResourceManager.GetString("I00155", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Found conversion into words but, expecting conversion into a numeric expression..
        '''</summary>
        Friend Shared ReadOnly Property I00156() As String
            Get
                Return ResourceManager.GetString("I00156", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @Found conversion into word group's but, expecting conversion into a word expression..
        '''</summary>
        Friend Shared ReadOnly Property I00157() As String
            Get
                Return ResourceManager.GetString("I00157", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into nominal but, expecting to be converted into ordinal..
        '''</summary>
        Friend Shared ReadOnly Property I00158() As String
            Get
                Return ResourceManager.GetString("I00158", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into cardinal's but, expecting to be converted into nominal group's..
        '''</summary>
        Friend Shared ReadOnly Property I00159() As String
            Get
                Return ResourceManager.GetString("I00159", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements but, expecting conversion into a word collection..
        '''</summary>
        Friend Shared ReadOnly Property I00160() As String
            Get
                Return ResourceManager.GetString("I00160", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into words but, expecting to be converted into ordinal group..
        '''</summary>
        Friend Shared ReadOnly Property I00161() As String
            Get
                Return ResourceManager.GetString("I00161", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into cardinals but, expecting to be converted into words group..
        '''</summary>
        Friend Shared ReadOnly Property I00162() As String
            Get
                Return ResourceManager.GetString("I00162", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements but, expecting conversion into a word list..
        '''</summary>
        Friend Shared ReadOnly Property I00163() As String
            Get
                Return ResourceManager.GetString("I00163", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word arrangement but, expecting to be converted into ordinal repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00164() As String
            Get
                Return ResourceManager.GetString("I00164", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into cardinal's but, expecting to be converted into words group's..
        '''</summary>
        Friend Shared ReadOnly Property I00165() As String
            Get
                Return ResourceManager.GetString("I00165", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements but, expecting conversion into sentence..
        '''</summary>
        Friend Shared ReadOnly Property I00166() As String
            Get
                Return ResourceManager.GetString("I00166", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word element but, expecting to be converted into ordinal repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00167() As String
            Get
                Return ResourceManager.GetString("I00167", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into cardinal's but, expecting to be converted into ordinal arrangement's..
        '''</summary>
        Friend Shared ReadOnly Property I00168() As String
            Get
                Return ResourceManager.GetString("I00168", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements but, expecting conversion into paragraph..
        '''</summary>
        Friend Shared ReadOnly Property I00169() As String
            Get
                Return ResourceManager.GetString("I00169", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word element but, expecting to be converted into ordinal arrangement..
        '''</summary>
        Friend Shared ReadOnly Property I00170() As String
            Get
                Return ResourceManager.GetString("I00170", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into cardinal's but, expecting to be converted into words group..
        '''</summary>
        Friend Shared ReadOnly Property I00171() As String
            Get
                Return ResourceManager.GetString("I00171", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements but, expecting to be converted into paragraphs..
        '''</summary>
        Friend Shared ReadOnly Property I00172() As String
            Get
                Return ResourceManager.GetString("I00172", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word element but, expecting to be converted into ordinal arrangement..
        '''</summary>
        Friend Shared ReadOnly Property I00173() As String
            Get
                Return ResourceManager.GetString("I00173", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into cardinal's but, expecting to be converted into words group's..
        '''</summary>
        Friend Shared ReadOnly Property I00174() As String
            Get
                Return ResourceManager.GetString("I00174", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into paragraphs but, expecting to be converted into document body..
        '''</summary>
        Friend Shared ReadOnly Property I00175() As String
            Get
                Return ResourceManager.GetString("I00175", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word collection but, expecting to be converted into arrangement repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00176() As String
            Get
                Return ResourceManager.GetString("I00176", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into words group's but, expecting to be converted into ordinals group's..
        '''</summary>
        Friend Shared ReadOnly Property I00177() As String
            Get
                Return ResourceManager.GetString("I00177", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements but, expecting conversion into paragraphs..
        '''</summary>
        Friend Shared ReadOnly Property I00178() As String
            Get
                Return ResourceManager.GetString("I00178", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word element but, expecting to be converted into ordinal arrangement..
        '''</summary>
        Friend Shared ReadOnly Property I00179() As String
            Get
                Return ResourceManager.GetString("I00179", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into cardinal's but, expecting to be converted into words group's..
        '''</summary>
        Friend Shared ReadOnly Property I00180() As String
            Get
                Return ResourceManager.GetString("I00180", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into paragraphs but, expecting to be converted into document header or footer..
        '''</summary>
        Friend Shared ReadOnly Property I00181() As String
            Get
                Return ResourceManager.GetString("I00181", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word collection but, expecting to be converted into arrangement repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00182() As String
            Get
                Return ResourceManager.GetString("I00182", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into words group's but, expecting to be converted into ordinals group's..
        '''</summary>
        Friend Shared ReadOnly Property I00183() As String
            Get
                Return ResourceManager.GetString("I00183", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into paragraphs but, expecting to be converted into document footer..
        '''</summary>
        Friend Shared ReadOnly Property I00184() As String
            Get
                Return ResourceManager.GetString("I00184", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word collection but, expecting to be converted into arrangement repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00185() As String
            Get
                Return ResourceManager.GetString("I00185", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into words group's but, expecting to be converted into ordinals group's..
        '''</summary>
        Friend Shared ReadOnly Property I00186() As String
            Get
                Return ResourceManager.GetString("I00186", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into paragraphs but, expecting to be converted into document header..
        '''</summary>
        Friend Shared ReadOnly Property I00187() As String
            Get
                Return ResourceManager.GetString("I00187", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word collection but, expecting to be converted into arrangement repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00188() As String
            Get
                Return ResourceManager.GetString("I00188", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word group's but, expecting to be converted into ordinal group's..
        '''</summary>
        Friend Shared ReadOnly Property I00189() As String
            Get
                Return ResourceManager.GetString("I00189", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the converion into word part arragement..
        '''</summary>
        Friend Shared ReadOnly Property I00190() As String
            Get
                Return ResourceManager.GetString("I00190", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word elements but, expecting the conversion into a word compound..
        '''</summary>
        Friend Shared ReadOnly Property I00191() As String
            Get
                Return ResourceManager.GetString("I00191", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the converion into word part group's..
        '''</summary>
        Friend Shared ReadOnly Property I00192() As String
            Get
                Return ResourceManager.GetString("I00192", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the converion into word part group's..
        '''</summary>
        Friend Shared ReadOnly Property I00193() As String
            Get
                Return ResourceManager.GetString("I00193", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word elements but, expecting the conversion into a word compound's..
        '''</summary>
        Friend Shared ReadOnly Property I00194() As String
            Get
                Return ResourceManager.GetString("I00194", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the converion into word part arragement's..
        '''</summary>
        Friend Shared ReadOnly Property I00195() As String
            Get
                Return ResourceManager.GetString("I00195", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the converion into word part arragement's..
        '''</summary>
        Friend Shared ReadOnly Property I00196() As String
            Get
                Return ResourceManager.GetString("I00196", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word elements but, expecting the conversion into a word compound's..
        '''</summary>
        Friend Shared ReadOnly Property I00197() As String
            Get
                Return ResourceManager.GetString("I00197", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the converion into word part arragement's..
        '''</summary>
        Friend Shared ReadOnly Property I00198() As String
            Get
                Return ResourceManager.GetString("I00198", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the converion into word part arragement's..
        '''</summary>
        Friend Shared ReadOnly Property I00199() As String
            Get
                Return ResourceManager.GetString("I00199", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the converion into word part arragement's..
        '''</summary>
        Friend Shared ReadOnly Property I00200() As String
            Get
                Return ResourceManager.GetString("I00200", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word elements but, expecting the conversion into a word compound..
        '''</summary>
        Friend Shared ReadOnly Property I00201() As String
            Get
                Return ResourceManager.GetString("I00201", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the converion into word part arragement's..
        '''</summary>
        Friend Shared ReadOnly Property I00202() As String
            Get
                Return ResourceManager.GetString("I00202", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the conversion into word repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00203() As String
            Get
                Return ResourceManager.GetString("I00203", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word elements but, expecting the conversion into a word occurrence..
        '''</summary>
        Friend Shared ReadOnly Property I00204() As String
            Get
                Return ResourceManager.GetString("I00204", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the conversion into word repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00205() As String
            Get
                Return ResourceManager.GetString("I00205", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word elements but, expecting the conversion into a word occurrence..
        '''</summary>
        Friend Shared ReadOnly Property I00206() As String
            Get
                Return ResourceManager.GetString("I00206", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the conversion into word repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00207() As String
            Get
                Return ResourceManager.GetString("I00207", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the conversion into word repeat's..
        '''</summary>
        Friend Shared ReadOnly Property I00208() As String
            Get
                Return ResourceManager.GetString("I00208", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word elements but, expecting the conversion into a word occurrence's..
        '''</summary>
        Friend Shared ReadOnly Property I00209() As String
            Get
                Return ResourceManager.GetString("I00209", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the conversion into word repeat's..
        '''</summary>
        Friend Shared ReadOnly Property I00210() As String
            Get
                Return ResourceManager.GetString("I00210", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word elements but, expecting the conversion into a word occurrence..
        '''</summary>
        Friend Shared ReadOnly Property I00211() As String
            Get
                Return ResourceManager.GetString("I00211", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the conversion into word repeat's..
        '''</summary>
        Friend Shared ReadOnly Property I00212() As String
            Get
                Return ResourceManager.GetString("I00212", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the conversion into word repeat's..
        '''</summary>
        Friend Shared ReadOnly Property I00213() As String
            Get
                Return ResourceManager.GetString("I00213", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the element selection, but expecting the conversion into word repeat's..
        '''</summary>
        Friend Shared ReadOnly Property I00214() As String
            Get
                Return ResourceManager.GetString("I00214", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word elements but, expecting the conversion into a word occurrence's..
        '''</summary>
        Friend Shared ReadOnly Property I00215() As String
            Get
                Return ResourceManager.GetString("I00215", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection, but expecting the conversion into word repeat's..
        '''</summary>
        Friend Shared ReadOnly Property I00216() As String
            Get
                Return ResourceManager.GetString("I00216", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word elements but, expecting the conversion into a word occurrence..
        '''</summary>
        Friend Shared ReadOnly Property I00217() As String
            Get
                Return ResourceManager.GetString("I00217", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into paragraph body's but, expecting conversion into paragraph..
        '''</summary>
        Friend Shared ReadOnly Property I00218() As String
            Get
                Return ResourceManager.GetString("I00218", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into sentence element but, expecting to be converted into repeats does not contain sentence members..
        '''</summary>
        Friend Shared ReadOnly Property I00219() As String
            Get
                Return ResourceManager.GetString("I00219", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the conersion into element selection, but expecting the conversion into sentence elements..
        '''</summary>
        Friend Shared ReadOnly Property I00220() As String
            Get
                Return ResourceManager.GetString("I00220", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into words group's but, expecting conversion into words.|_|@|_|Please, recheck the format specifier and pass it again..
        '''</summary>
        Friend Shared ReadOnly Property I00221() As String
            Get
                Return ResourceManager.GetString("I00221", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element selection, but expecting conversion into sentence elements..
        '''</summary>
        Friend Shared ReadOnly Property I00222() As String
            Get
                Return ResourceManager.GetString("I00222", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into sentences list element but, expecting conversion into sentence element..
        '''</summary>
        Friend Shared ReadOnly Property I00223() As String
            Get
                Return ResourceManager.GetString("I00223", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @The element selection, but expecting the conversion into paragraph member..
        '''</summary>
        Friend Shared ReadOnly Property I00224() As String
            Get
                Return ResourceManager.GetString("I00224", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into sentences list element but, expecting conversion into sentence element..
        '''</summary>
        Friend Shared ReadOnly Property I00225() As String
            Get
                Return ResourceManager.GetString("I00225", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements collection element but, expecting to be converted into repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00226() As String
            Get
                Return ResourceManager.GetString("I00226", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements but, expecting the conversion into words..
        '''</summary>
        Friend Shared ReadOnly Property I00227() As String
            Get
                Return ResourceManager.GetString("I00227", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element selection to be converted as word list, but instead the elements are segregated on two seperate lines..
        '''</summary>
        Friend Shared ReadOnly Property I00228() As String
            Get
                Return ResourceManager.GetString("I00228", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into a group of sentences but, expecting the conversion into sentence's member's..
        '''</summary>
        Friend Shared ReadOnly Property I00229() As String
            Get
                Return ResourceManager.GetString("I00229", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the conversion into group's but, expecting the conversion into sentences..
        '''</summary>
        Friend Shared ReadOnly Property I00230() As String
            Get
                Return ResourceManager.GetString("I00230", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into repeat's but, expecting conversion into the sentences..
        '''</summary>
        Friend Shared ReadOnly Property I00231() As String
            Get
                Return ResourceManager.GetString("I00231", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into repeat's but, expecting conversion into the repeat..
        '''</summary>
        Friend Shared ReadOnly Property I00232() As String
            Get
                Return ResourceManager.GetString("I00232", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into a list of repeats but, expecting to be converted a sentence member..
        '''</summary>
        Friend Shared ReadOnly Property I00233() As String
            Get
                Return ResourceManager.GetString("I00233", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into a element but, expecting the conversion into repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00234() As String
            Get
                Return ResourceManager.GetString("I00234", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word collection but, expecting to be converted into element repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00235() As String
            Get
                Return ResourceManager.GetString("I00235", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into words group's but, expecting to be converted into ordinals group's..
        '''</summary>
        Friend Shared ReadOnly Property I00236() As String
            Get
                Return ResourceManager.GetString("I00236", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found converion into sentence element but, expecting to be converted into repeats elements..
        '''</summary>
        Friend Shared ReadOnly Property I00237() As String
            Get
                Return ResourceManager.GetString("I00237", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invaild format for the string is specified. @|Found conversion into word sentences but, expecting to be converted into word paragraphs..
        '''</summary>
        Friend Shared ReadOnly Property I00238() As String
            Get
                Return ResourceManager.GetString("I00238", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element sentence member but, expecting to be converted into elements paragraph members..
        '''</summary>
        Friend Shared ReadOnly Property I00239() As String
            Get
                Return ResourceManager.GetString("I00239", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into words group's but, expecting to be converted into ordinals group's..
        '''</summary>
        Friend Shared ReadOnly Property I00240() As String
            Get
                Return ResourceManager.GetString("I00240", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection for the element arrangement but, instead the conversion into elements are segregated on two seperate lines..
        '''</summary>
        Friend Shared ReadOnly Property I00241() As String
            Get
                Return ResourceManager.GetString("I00241", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection for the element arrangement with a separator, but instead the conversion into elements are segregated on two seperate lines. However, The lack of a seperator is found..
        '''</summary>
        Friend Shared ReadOnly Property I00242() As String
            Get
                Return ResourceManager.GetString("I00242", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word paragraph members but, expecting to be converted into sentences..
        '''</summary>
        Friend Shared ReadOnly Property I00243() As String
            Get
                Return ResourceManager.GetString("I00243", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element sentences but, expecting to be converted into word sentence..
        '''</summary>
        Friend Shared ReadOnly Property I00244() As String
            Get
                Return ResourceManager.GetString("I00244", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element paragraphs but, expecting to be converted into the paragraph's members..
        '''</summary>
        Friend Shared ReadOnly Property I00245() As String
            Get
                Return ResourceManager.GetString("I00245", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements paragraphs gruop's but, expecting to be converted into paragraph's..
        '''</summary>
        Friend Shared ReadOnly Property I00246() As String
            Get
                Return ResourceManager.GetString("I00246", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word elements but, expecting to be converted into the repetitions. However, the repeate selection is found to be ZERO..
        '''</summary>
        Friend Shared ReadOnly Property I00247() As String
            Get
                Return ResourceManager.GetString("I00247", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into words but, expecting conversion into group..
        '''</summary>
        Friend Shared ReadOnly Property I00248() As String
            Get
                Return ResourceManager.GetString("I00248", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements occurence but, expecting to be converted into the elements repeats through occurrence's span of converion..
        '''</summary>
        Friend Shared ReadOnly Property I00249() As String
            Get
                Return ResourceManager.GetString("I00249", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into words but, expecting conversion into group..
        '''</summary>
        Friend Shared ReadOnly Property I00250() As String
            Get
                Return ResourceManager.GetString("I00250", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements occurence but, expecting to be converted into the elements repeats through occurrence's span of converion..
        '''</summary>
        Friend Shared ReadOnly Property I00251() As String
            Get
                Return ResourceManager.GetString("I00251", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into sentence elements but, expecting to be converted into sequence of the sentences within a period. However, the necessary punctuations are not found..
        '''</summary>
        Friend Shared ReadOnly Property I00252() As String
            Get
                Return ResourceManager.GetString("I00252", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Recollecting these elements reveals that, it is a sequence of sentences within a periods. But, The sentence members are found to be empty..
        '''</summary>
        Friend Shared ReadOnly Property I00253() As String
            Get
                Return ResourceManager.GetString("I00253", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into sentence members but, expecting the converion into sentence..
        '''</summary>
        Friend Shared ReadOnly Property I00254() As String
            Get
                Return ResourceManager.GetString("I00254", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word elements but, expecting conversion into sentence..
        '''</summary>
        Friend Shared ReadOnly Property I00255() As String
            Get
                Return ResourceManager.GetString("I00255", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word elements but, expecting conversion into sentence..
        '''</summary>
        Friend Shared ReadOnly Property I00256() As String
            Get
                Return ResourceManager.GetString("I00256", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into sentence's but, expecting the conversion into sentence..
        '''</summary>
        Friend Shared ReadOnly Property I00257() As String
            Get
                Return ResourceManager.GetString("I00257", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element but, expecting the conversion into sentence..
        '''</summary>
        Friend Shared ReadOnly Property I00258() As String
            Get
                Return ResourceManager.GetString("I00258", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into words but expecting the conversion into sentence. However, the required sentence members are not found..
        '''</summary>
        Friend Shared ReadOnly Property I00259() As String
            Get
                Return ResourceManager.GetString("I00259", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element members but, expecting the conversion into elements and each of the members does not have the representation of elements..
        '''</summary>
        Friend Shared ReadOnly Property I00260() As String
            Get
                Return ResourceManager.GetString("I00260", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element members but, expecting the conversion into elements and each of these members seems to be empty member..
        '''</summary>
        Friend Shared ReadOnly Property I00261() As String
            Get
                Return ResourceManager.GetString("I00261", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements but, expecting the conversion into a repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00262() As String
            Get
                Return ResourceManager.GetString("I00262", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements but, expecting the conversion into a repetitions. However, the elements given seems to be empty..
        '''</summary>
        Friend Shared ReadOnly Property I00263() As String
            Get
                Return ResourceManager.GetString("I00263", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements but, expecting the conversion into a repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00264() As String
            Get
                Return ResourceManager.GetString("I00264", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements but, expecting conversion into repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00265() As String
            Get
                Return ResourceManager.GetString("I00265", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not proided for catastrophic failures. Invalid formast for the string is specified. @|Found the conversion into element occurrences but, Expecting the conversion into elements repeatation..
        '''</summary>
        Friend Shared ReadOnly Property I00266() As String
            Get
                Return ResourceManager.GetString("I00266", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element repeation but, expecting the conversion into elements repetations..
        '''</summary>
        Friend Shared ReadOnly Property I00267() As String
            Get
                Return ResourceManager.GetString("I00267", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element occurrences but, expecting the conversion into element repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00268() As String
            Get
                Return ResourceManager.GetString("I00268", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element dynamic spans but, expecting the conversion into elements repetations..
        '''</summary>
        Friend Shared ReadOnly Property I00269() As String
            Get
                Return ResourceManager.GetString("I00269", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element occurrence but, expecting the conversion into elements repetations..
        '''</summary>
        Friend Shared ReadOnly Property I00270() As String
            Get
                Return ResourceManager.GetString("I00270", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element repeats but, say it to be converted into elements repetations..
        '''</summary>
        Friend Shared ReadOnly Property I00271() As String
            Get
                Return ResourceManager.GetString("I00271", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word repetitions but, expecting the conversion into two element repeats..
        '''</summary>
        Friend Shared ReadOnly Property I00272() As String
            Get
                Return ResourceManager.GetString("I00272", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conclusion into element occurrences but, expecting the onclusion into elements repeatations..
        '''</summary>
        Friend Shared ReadOnly Property I00273() As String
            Get
                Return ResourceManager.GetString("I00273", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conclusion into elements repetitions but, say converional repetation..
        '''</summary>
        Friend Shared ReadOnly Property I00274() As String
            Get
                Return ResourceManager.GetString("I00274", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into an element repeat but, expecting the conversion into elements repetition..
        '''</summary>
        Friend Shared ReadOnly Property I00275() As String
            Get
                Return ResourceManager.GetString("I00275", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element dynamic spans but, expecting the conversion into the elements repetts..
        '''</summary>
        Friend Shared ReadOnly Property I00276() As String
            Get
                Return ResourceManager.GetString("I00276", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into word occurrence but, expecting the word repetation..
        '''</summary>
        Friend Shared ReadOnly Property I00277() As String
            Get
                Return ResourceManager.GetString("I00277", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element repeation but, expecting the conversion into elements repetations..
        '''</summary>
        Friend Shared ReadOnly Property I00278() As String
            Get
                Return ResourceManager.GetString("I00278", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element occurrences but, expecting to be converted ele elements repetations..
        '''</summary>
        Friend Shared ReadOnly Property I00279() As String
            Get
                Return ResourceManager.GetString("I00279", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element repeat but, say it to be converted into elements..
        '''</summary>
        Friend Shared ReadOnly Property I00280() As String
            Get
                Return ResourceManager.GetString("I00280", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element occurrence but, say it to be converted into repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00281() As String
            Get
                Return ResourceManager.GetString("I00281", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element occurrence but, say it to be converted into repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00282() As String
            Get
                Return ResourceManager.GetString("I00282", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element repeat but, say it to be converted into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00283() As String
            Get
                Return ResourceManager.GetString("I00283", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element occurrence but, say it to be converted into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00284() As String
            Get
                Return ResourceManager.GetString("I00284", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element occurrence but, say it to be converted into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00285() As String
            Get
                Return ResourceManager.GetString("I00285", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element repeat but, say it to be converted into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00286() As String
            Get
                Return ResourceManager.GetString("I00286", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element occurrence but, say it to be converted into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00287() As String
            Get
                Return ResourceManager.GetString("I00287", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element repeat but, say it to be converted into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00288() As String
            Get
                Return ResourceManager.GetString("I00288", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element occurrence but, say it to be converted into elements repitations..
        '''</summary>
        Friend Shared ReadOnly Property I00289() As String
            Get
                Return ResourceManager.GetString("I00289", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element repeat but, say it to be converted into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00290() As String
            Get
                Return ResourceManager.GetString("I00290", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into paragraph body but, say is to be converted into sentences..
        '''</summary>
        Friend Shared ReadOnly Property I00291() As String
            Get
                Return ResourceManager.GetString("I00291", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into elements group but, exepect it to be converted into elements repetations..
        '''</summary>
        Friend Shared ReadOnly Property I00292() As String
            Get
                Return ResourceManager.GetString("I00292", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into element repeat but, expect it to be converted into the elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00293() As String
            Get
                Return ResourceManager.GetString("I00293", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the elements group but, expecting the conversion into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00294() As String
            Get
                Return ResourceManager.GetString("I00294", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into point border but, expecting the conversion into points..
        '''</summary>
        Friend Shared ReadOnly Property I00295() As String
            Get
                Return ResourceManager.GetString("I00295", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into line end points but, expecting the conversion into border..
        '''</summary>
        Friend Shared ReadOnly Property I00296() As String
            Get
                Return ResourceManager.GetString("I00296", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into border but, expecting the conversion into line end points..
        '''</summary>
        Friend Shared ReadOnly Property I00297() As String
            Get
                Return ResourceManager.GetString("I00297", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into triangle links but, expecting the conversion into vertices triangle..
        '''</summary>
        Friend Shared ReadOnly Property I00298() As String
            Get
                Return ResourceManager.GetString("I00298", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into corner but, expecting the conversion into rectangle corner..
        '''</summary>
        Friend Shared ReadOnly Property I00299() As String
            Get
                Return ResourceManager.GetString("I00299", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into path link but, expecting the conversion into points path..
        '''</summary>
        Friend Shared ReadOnly Property I00300() As String
            Get
                Return ResourceManager.GetString("I00300", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into circle border but, expecting the conversion into circle point line bounds..
        '''</summary>
        Friend Shared ReadOnly Property I00301() As String
            Get
                Return ResourceManager.GetString("I00301", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into line end point but, expecting the conversion into triangle border..
        '''</summary>
        Friend Shared ReadOnly Property I00302() As String
            Get
                Return ResourceManager.GetString("I00302", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into line junction but, expecting the conversion into triangle borders..
        '''</summary>
        Friend Shared ReadOnly Property I00303() As String
            Get
                Return ResourceManager.GetString("I00303", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into line end point but, expecting the conversion into rectangle border..
        '''</summary>
        Friend Shared ReadOnly Property I00304() As String
            Get
                Return ResourceManager.GetString("I00304", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into line end point but, expecting the conversion into rectangle border..
        '''</summary>
        Friend Shared ReadOnly Property I00305() As String
            Get
                Return ResourceManager.GetString("I00305", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into line end point but, expecting the conversion into circle bounds..
        '''</summary>
        Friend Shared ReadOnly Property I00306() As String
            Get
                Return ResourceManager.GetString("I00306", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into rectangle border but, expecting the conversion into circular bounds..
        '''</summary>
        Friend Shared ReadOnly Property I00307() As String
            Get
                Return ResourceManager.GetString("I00307", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into vertices rectangle but, expecting the conversion into rectangle vertices..
        '''</summary>
        Friend Shared ReadOnly Property I00308() As String
            Get
                Return ResourceManager.GetString("I00308", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into paragraph elements sentences but, expecting the conversion into elements..
        '''</summary>
        Friend Shared ReadOnly Property I00309() As String
            Get
                Return ResourceManager.GetString("I00309", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found conversion into the part selection for the element arrangement repetitions, but instead the conversion into elements are segregated on two seperate lines..
        '''</summary>
        Friend Shared ReadOnly Property I00310() As String
            Get
                Return ResourceManager.GetString("I00310", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found paragraph body but, expecting the conversion into elements mapping..
        '''</summary>
        Friend Shared ReadOnly Property I00311() As String
            Get
                Return ResourceManager.GetString("I00311", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the logical point in the lime before the elements mapping but, expecting any one of the mapping seperator..
        '''</summary>
        Friend Shared ReadOnly Property I00312() As String
            Get
                Return ResourceManager.GetString("I00312", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the logical point as mapping seperator but, expecting the transition mapping..
        '''</summary>
        Friend Shared ReadOnly Property I00313() As String
            Get
                Return ResourceManager.GetString("I00313", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the rejection in elements mapping but, expecting the rejection to be transitioned into homomorphism..
        '''</summary>
        Friend Shared ReadOnly Property I00314() As String
            Get
                Return ResourceManager.GetString("I00314", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Recoliection says, it is a homomorphism but, the element arrangement with transition logic is missing..
        '''</summary>
        Friend Shared ReadOnly Property I00315() As String
            Get
                Return ResourceManager.GetString("I00315", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found transition in homomorphism but, expecting the elements mapping.|_|Found the logical point as homomorphism transition seperator. But, the mapping sequence dependency operator is not found before the elements homomorphic transition..
        '''</summary>
        Friend Shared ReadOnly Property I00316() As String
            Get
                Return ResourceManager.GetString("I00316", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found elements repetation d-in-jointion but, expecting the elements repetitions homomorphing..
        '''</summary>
        Friend Shared ReadOnly Property I00317() As String
            Get
                Return ResourceManager.GetString("I00317", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found logical point in homomorphic transition but, expecting the conversion into homomorphism in relation with elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00318() As String
            Get
                Return ResourceManager.GetString("I00318", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the logic points relating to homomorphic transition but, says the logical point concerns the elements repetitions but, expecting the logical connection..
        '''</summary>
        Friend Shared ReadOnly Property I00319() As String
            Get
                Return ResourceManager.GetString("I00319", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the elements repetitions but, elements repetition transition seperator is missing. So, the elements repetition is found to have no logically connection with the elements homomorphic group..
        '''</summary>
        Friend Shared ReadOnly Property I00320() As String
            Get
                Return ResourceManager.GetString("I00320", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Recollection says the elements repetitions to have a logical connection with the elements homomorphic members but, expecting the conversion into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00321() As String
            Get
                Return ResourceManager.GetString("I00321", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found number of repetition in logical relationship with the elements homomorphism transition but, expecting the sub-elements repetition..
        '''</summary>
        Friend Shared ReadOnly Property I00322() As String
            Get
                Return ResourceManager.GetString("I00322", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the repetitions dual in relation to elements in a transition but, expecting the conversion repetitions to homomorph..
        '''</summary>
        Friend Shared ReadOnly Property I00323() As String
            Get
                Return ResourceManager.GetString("I00323", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the logical group which says the elements groups will be transitioned into homomorphic but, expecting the logical point..
        '''</summary>
        Friend Shared ReadOnly Property I00324() As String
            Get
                Return ResourceManager.GetString("I00324", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found elements repetition b/w mapping dependency logic operaor but, expecting the elements repetition mapping..
        '''</summary>
        Friend Shared ReadOnly Property I00325() As String
            Get
                Return ResourceManager.GetString("I00325", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found logical separator between the elements repetition transition over homomorphism but, excepting the transition rule for homomorphism..
        '''</summary>
        Friend Shared ReadOnly Property I00326() As String
            Get
                Return ResourceManager.GetString("I00326", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found repetitions member to be transitioned into the homomorphism but, expecting the conversion into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00327() As String
            Get
                Return ResourceManager.GetString("I00327", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found repetitions member to be a homomorphism but, the conversion elements repetitions are missing..
        '''</summary>
        Friend Shared ReadOnly Property I00328() As String
            Get
                Return ResourceManager.GetString("I00328", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found repetitions member to be homomorphism but, the elements do not have the transition logic in relation to the elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00329() As String
            Get
                Return ResourceManager.GetString("I00329", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found repetitions member to be homomorphism but, the elements do not have the transition logic in relation to the elements repetitions in logical connective..
        '''</summary>
        Friend Shared ReadOnly Property I00330() As String
            Get
                Return ResourceManager.GetString("I00330", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found repetitions dual-in-junction but, expecting the elements repetitions to have a logical relationship with homomorph..
        '''</summary>
        Friend Shared ReadOnly Property I00331() As String
            Get
                Return ResourceManager.GetString("I00331", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the logical connection between the elements repetitions and dependent elements homomorphism but, expecting the logical connected point..
        '''</summary>
        Friend Shared ReadOnly Property I00332() As String
            Get
                Return ResourceManager.GetString("I00332", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found logical connected point in between the elements repetitions and elements homomorphism but, expecting the elements mapping in homomorphism..
        '''</summary>
        Friend Shared ReadOnly Property I00333() As String
            Get
                Return ResourceManager.GetString("I00333", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found logical connected point in between the elements repetitions and elements homomorphism, but the transition logic is expectedly missing..
        '''</summary>
        Friend Shared ReadOnly Property I00334() As String
            Get
                Return ResourceManager.GetString("I00334", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the element to be transitioning into repetitions but, expecting to be transitioning into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00335() As String
            Get
                Return ResourceManager.GetString("I00335", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the elements repetitions to be transitioning into elements homomorphism but, expecting to be transitioning into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00336() As String
            Get
                Return ResourceManager.GetString("I00336", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the elements repetitions to be transitioning into elements homomorphism but, expecting to be transitioning into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00337() As String
            Get
                Return ResourceManager.GetString("I00337", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the elements repetitions to be transitioning into elements homomorphism but, expecting to be transitioning into elements repetitions..
        '''</summary>
        Friend Shared ReadOnly Property I00338() As String
            Get
                Return ResourceManager.GetString("I00338", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found the element mapping but, expecting the elements repetitions and logical dependency..
        '''</summary>
        Friend Shared ReadOnly Property I00339() As String
            Get
                Return ResourceManager.GetString("I00339", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found mapping of elements repetitions but, expecting the transitions..
        '''</summary>
        Friend Shared ReadOnly Property I00340() As String
            Get
                Return ResourceManager.GetString("I00340", resourceCulture)
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized string similar to Support is not provided for catastrophic failures. Invalid format for the string is specified. @|Found mapping of elements but, expecting the dual-injunction..
        '''</summary>
        Friend Shared ReadOnly Property I00341() As String
            Get
                Return ResourceManager.GetString("I00341", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
