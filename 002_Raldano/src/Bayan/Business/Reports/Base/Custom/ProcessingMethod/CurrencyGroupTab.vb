' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Custom/ProcessingMethod/CurrencyGroupTab.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.Custom.ProcessingMethod.Base
Namespace Bayan.Business.Reports.Custom.ProcessingMethod
    ''' <summary>
    ''' Currency grouping tab for the cross tab. Every member is a fixed override of Base.GroupTab,
    ''' so an instance holds no state of its own beyond what the base keeps.
    ''' </summary>
    Public Class CurrencyGroupTab
        Inherits Base.GroupTab

        ''' <summary>
        ''' The titles and the show-total flag pass to the base constructor unchanged and in the
        ''' same order. Empty or null titles are not checked here.
        ''' </summary>
        Public Sub New(_TabTitle As String, _TotalTabTitle As String, _ShowTotal As Boolean)
            MyBase.New(_TabTitle, _TotalTabTitle, _ShowTotal)
        End Sub
        ''' <summary>
        ''' Among the tabs shown, only this one overrides UsedVeriable. It returns the fixed string
        ''' "UseMultiCurrency", spelled exactly as the base property name expects.
        ''' </summary>
        Public Overrides ReadOnly Property UsedVeriable As String
            Get
                Return "UseMultiCurrency"
            End Get
        End Property
        Public Overrides ReadOnly Property UseAlternateNames As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property GetHorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property
        Public Overrides ReadOnly Property FieldType As CrossTabConstants.FieldType
            Get
                Return CrossTabConstants.FieldType.Currency
            End Get
        End Property
        ''' <summary>
        ''' Value and name use different fields here: CurrencyCode for the value and CurrencyName
        ''' for the name. The employee tab, by contrast, uses one field for all three.
        ''' </summary>
        Public Overrides ReadOnly Property FieldValue As CrossTabConstants.FieldName
            Get
                Return CrossTabConstants.FieldName.CurrencyCode
            End Get
        End Property
        Public Overrides ReadOnly Property FieldName As CrossTabConstants.FieldName
            Get
                Return CrossTabConstants.FieldName.CurrencyName
            End Get
        End Property
        ''' <summary>
        ''' This goes with UseAlternateNames returning True above, so a separate alternate-name
        ''' field is supplied rather than reusing CurrencyName.
        ''' </summary>
        Public Overrides ReadOnly Property FieldNameAlternate As CrossTabConstants.FieldName
            Get
                Return CrossTabConstants.FieldName.CurrencyNameAlternate
            End Get
        End Property

    End Class
End Namespace
