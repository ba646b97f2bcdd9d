' Supplies three fixed lookup lists used by settings: genders, income-tax exemption types and
' input-mask fields. Each class stores its key and resolves a display name in a default and an
' alternate culture from its own ResourceType at construction. Its shared GetAll builds the fixed
' entries in a set order. Values that the constructors do not take, such as order and size, are
' assigned by GetAll after each entry is built.
Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions.SystemViews

    ''' <summary>
    ''' The codes F and M are also the keys looked up in the Gender resource set.
    ''' </summary>
    Public Class Gender
        Public Property GenderCode As String
        Public Property GenderName As String
        Public Property GenderNameAlternate As String

        Public Sub New(GenderCode As String, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
            Dim res As ResourceType

            res = ResourceType.Gender
            Me.GenderCode = GenderCode
            Me.GenderName = ResourceManager.GetResourceValue(res, GenderCode, DefaultLanguageCultureCode)
            Me.GenderNameAlternate = ResourceManager.GetResourceValue(res, GenderCode, AlternateLanguageCultureCode)
        End Sub

        ''' <summary>
        ''' Builds a fresh list on each call, F first and then M, repeating four resource lookups
        ''' every time.
        ''' </summary>
        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of Gender)
            Dim result As List(Of Gender)
            Dim gnd As Gender
            result = New List(Of Gender)

            gnd = New Gender("F", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            result.Add(gnd)

            gnd = New Gender("M", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            result.Add(gnd)

            Return result
        End Function
    End Class

    ''' <summary>
    ''' Exemption types are identified by number rather than code, so the resource key is derived
    ''' from the ID.
    ''' </summary>
    Public Class IncomeTaxExemptionType
        Public Property ExemptionTypeID As Integer
        Public Property ExemptionTypeName As String
        Public Property ExemptionTypeNameAlternate As String
        ''' <summary>
        ''' The constructor does not set this, so it stays 0 unless GetAll or a caller assigns it.
        ''' </summary>
        Public Property ExemptionOrder As Integer

        Public Sub New(ExemptionTypeID As Integer, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
            Dim res As ResourceType

            res = ResourceType.IncomeTaxExemptionType
            Me.ExemptionTypeID = ExemptionTypeID
            ' The & operator converts the ID to text, so ID 3 looks up the key E_3 in both
            ' cultures.
            Me.ExemptionTypeName = ResourceManager.GetResourceValue(res, "E_" & ExemptionTypeID, DefaultLanguageCultureCode)
            Me.ExemptionTypeNameAlternate = ResourceManager.GetResourceValue(res, "E_" & ExemptionTypeID, AlternateLanguageCultureCode)
        End Sub

        ''' <summary>
        ''' Creates IDs 1 through 6, each with ExemptionOrder equal to its ID, so sorting by either
        ''' value gives the same sequence.
        ''' </summary>
        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of IncomeTaxExemptionType)
            Dim result As List(Of IncomeTaxExemptionType)
            Dim ExemptionType As IncomeTaxExemptionType
            result = New List(Of IncomeTaxExemptionType)

            ExemptionType = New IncomeTaxExemptionType(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ExemptionType.ExemptionOrder = 1
            result.Add(ExemptionType)

            ExemptionType = New IncomeTaxExemptionType(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ExemptionType.ExemptionOrder = 2
            result.Add(ExemptionType)

            ExemptionType = New IncomeTaxExemptionType(3, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ExemptionType.ExemptionOrder = 3
            result.Add(ExemptionType)

            ExemptionType = New IncomeTaxExemptionType(4, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ExemptionType.ExemptionOrder = 4
            result.Add(ExemptionType)

            ExemptionType = New IncomeTaxExemptionType(5, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ExemptionType.ExemptionOrder = 5
            result.Add(ExemptionType)

            ExemptionType = New IncomeTaxExemptionType(6, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ExemptionType.ExemptionOrder = 6
            result.Add(ExemptionType)

            Return result
        End Function
    End Class

    ''' <summary>
    ''' Describes a field that carries an input mask, keyed by a field code that also serves as its
    ''' InputMask resource key.
    ''' </summary>
    Public Class InputMask
        Public Property FieldCode As String
        Public Property FieldName As String
        Public Property FieldNameAlternate As String
        Public Property FieldSize As Integer

        ''' <summary>
        ''' The resolved names depend on a matching resource key, and FieldSize remains 0 here until
        ''' it is assigned.
        ''' </summary>
        Public Sub New(FieldCode As String, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
            Dim res As ResourceType

            res = ResourceType.InputMask
            Me.FieldCode = FieldCode
            Me.FieldName = ResourceManager.GetResourceValue(res, FieldCode, DefaultLanguageCultureCode)
            Me.FieldNameAlternate = ResourceManager.GetResourceValue(res, FieldCode, AlternateLanguageCultureCode)
        End Sub

        ''' <summary>
        ''' Returns one entry, NationalNumber with FieldSize 20. Another field added here would need
        ''' its own resource key and an explicit FieldSize, or its size would stay 0.
        ''' </summary>
        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of InputMask)
            Dim result As List(Of InputMask)
            Dim msk As InputMask

            result = New List(Of InputMask)

            msk = New InputMask("NationalNumber", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            msk.FieldSize = 20
            result.Add(msk)

            Return result
        End Function
    End Class

End Namespace
