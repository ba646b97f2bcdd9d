' Represents the fixed set of voucher type codes, each paired with a display name in a default
' language and an alternate language. The constructor looks up both names through ResourceManager,
' using the BOVouchType resource type with the code itself as the key. GetAll therefore only has
' to list the codes and pass the two culture codes through.
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Entities.Extensions.SystemViews
    Public Class BOVouchType
        Property VouchTypeCode As String
        Property VouchTypeName As String
        Property VouchTypeNameAlternate As String

        ''' <summary>
        ''' The constructor makes two lookups with the same resource type and key, changing only the
        ''' culture code, so both names always belong to the same code.
        ''' </summary>
        Sub New(VouchTypeCode As String, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
            Dim ResourceType As Daltedex.Resources.ResourceType = Daltedex.Resources.ResourceType.BOVouchType
            Me.VouchTypeCode = VouchTypeCode
            VouchTypeName = ResourceManager.GetResourceValue(ResourceType, VouchTypeCode, DefaultLanguageCultureCode)
            VouchTypeNameAlternate = ResourceManager.GetResourceValue(ResourceType, VouchTypeCode, AlternateLanguageCultureCode)
        End Sub

        ''' <summary>
        ''' Each call builds and returns a new list of seven entries in the fixed order C, F, I, P,
        ''' T, V, W. That order is the order callers receive.
        ''' </summary>
        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of BOVouchType)
            Dim ReturnValues As New List(Of BOVouchType)
            Dim BOVouchType As BOVouchType = New BOVouchType("C", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ReturnValues.Add(BOVouchType)
            BOVouchType = New BOVouchType("F", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ReturnValues.Add(BOVouchType)
            BOVouchType = New BOVouchType("I", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ReturnValues.Add(BOVouchType)
            BOVouchType = New BOVouchType("P", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ReturnValues.Add(BOVouchType)
            BOVouchType = New BOVouchType("T", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ReturnValues.Add(BOVouchType)
            BOVouchType = New BOVouchType("V", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ReturnValues.Add(BOVouchType)
            BOVouchType = New BOVouchType("W", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ReturnValues.Add(BOVouchType)
            Return ReturnValues
        End Function
    End Class
End Namespace
