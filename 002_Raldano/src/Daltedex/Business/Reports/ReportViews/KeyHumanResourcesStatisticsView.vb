' Holds one statistic row of a monthly human resources report: a main group and sub group, a key
' and description, and for each of the twelve months a value and a percent kept as text.
' FillCaptions writes up to two caption lines per month, chosen by MainGroupCode. It must
' therefore run after MainGroupCode is set, and the captions hold only what its last call wrote.
' Every month of a row gets the same captions, except under group code 1. Only the group code and
' the currency name passed in change them.
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions

Namespace Daltedex.Business.Reports.ReportViews
    Public Class KeyHumanResourcesStatisticsView
        ''' <summary>
        ''' MainGroupCode picks the caption set in FillCaptions. Code 1 uses a resource text per
        ''' month, codes 2 and 3 the Number text, code 4 the currency over a percent sign, and code
        ''' 5 currency-or-percent over percent of sales. Any other code leaves every caption
        ''' untouched.
        ''' </summary>
        Public Property MainGroupCode As Integer
        Public Property MainGroupName As String
        ''' <summary>
        ''' SubGroupCode is kept with its name for grouping; FillCaptions does not read it.
        ''' </summary>
        Public Property SubGroupCode As Integer
        Public Property SubGroupName As String
        Public Property Key As Integer
        Public Property Decription As String
        ''' <summary>
        ''' Monthly values are strings, so each holds text that is already formatted. Nothing in
        ''' this class computes or checks them.
        ''' </summary>
        Public Property JanuaryValue As String
        Public Property FebruaryValue As String
        Public Property MarchValue As String
        Public Property AprilValue As String
        Public Property MayValue As String
        Public Property JuneValue As String
        Public Property JulyValue As String
        Public Property AugustValue As String
        Public Property SeptemberValue As String
        Public Property OctoberValue As String
        Public Property NovemberValue As String
        Public Property DecemberValue As String
        ''' <summary>
        ''' Percents are text as well, one per month beside each value.
        ''' </summary>
        Public Property JanuaryPercent As String
        Public Property FebruaryPercent As String
        Public Property MarchPercent As String
        Public Property AprilPercent As String
        Public Property MayPercent As String
        Public Property JunePercent As String
        Public Property JulyPercent As String
        Public Property AugustPercent As String
        Public Property SeptemberPercent As String
        Public Property OctoberPercent As String
        Public Property NovemberPercent As String
        Public Property DecemberPercent As String
        'FIRST CAPTION TEXT
        Public Property JanuaryCaptionText1 As String
        Public Property FebruaryCaptionText1 As String
        Public Property MarchCaptionText1 As String
        Public Property AprilCaptionText1 As String
        Public Property MayCaptionText1 As String
        Public Property JuneCaptionText1 As String
        Public Property JulyCaptionText1 As String
        Public Property AugustCaptionText1 As String
        Public Property SeptemberCaptionText1 As String
        Public Property OctoberCaptionText1 As String
        Public Property NovemberCaptionText1 As String
        Public Property DecemberCaptionText1 As String
        'SECOND CAPTION TEXT
        Public Property JanuaryCaptionText2 As String
        Public Property FebruaryCaptionText2 As String
        Public Property MarchCaptionText2 As String
        Public Property AprilCaptionText2 As String
        Public Property MayCaptionText2 As String
        Public Property JuneCaptionText2 As String
        Public Property JulyCaptionText2 As String
        Public Property AugustCaptionText2 As String
        Public Property SeptemberCaptionText2 As String
        Public Property OctoberCaptionText2 As String
        Public Property NovemberCaptionText2 As String
        Public Property DecemberCaptionText2 As String

        ''' <summary>
        ''' عنوان حقول التقرير متعدد اللإتجاهات 
        ''' </summary>
        Public Sub FillCaptions(MasterCurrencyName As String)
            'نوع البيان
            If (MainGroupCode = 1) Then
                ' Code 1 takes a separate caption per month from the HumanResourcesStatistics
                ' resources, using keys I01 to I12 in calendar order. The second captions are left
                ' as they were.
                Dim res = Raldano.Daltedex.Resources.ResourceManager.GetResourceManagerObject(Raldano.Daltedex.Resources.ResourceType.HumanResourcesStatistics)
                JanuaryCaptionText1 = res.GetString("I01")
                FebruaryCaptionText1 = res.GetString("I02")
                MarchCaptionText1 = res.GetString("I03")
                AprilCaptionText1 = res.GetString("I04")
                MayCaptionText1 = res.GetString("I05")
                JuneCaptionText1 = res.GetString("I06")
                JulyCaptionText1 = res.GetString("I07")
                AugustCaptionText1 = res.GetString("I08")
                SeptemberCaptionText1 = res.GetString("I09")
                OctoberCaptionText1 = res.GetString("I10")
                NovemberCaptionText1 = res.GetString("I11")
                DecemberCaptionText1 = res.GetString("I12")

            ElseIf ((MainGroupCode = 2) Or (MainGroupCode = 3)) Then
                ' Codes 2 and 3 read the CommonText "Number" entry once and put that same string
                ' over all twelve months. No second caption is written.
                Dim res = Raldano.Daltedex.Resources.ResourceManager.GetResourceManagerObject(Raldano.Daltedex.Resources.ResourceType.CommonText)
                Dim Number = res.GetString("Number")
                JanuaryCaptionText1 = Number
                FebruaryCaptionText1 = Number
                MarchCaptionText1 = Number
                AprilCaptionText1 = Number
                MayCaptionText1 = Number
                JuneCaptionText1 = Number
                JulyCaptionText1 = Number
                AugustCaptionText1 = Number
                SeptemberCaptionText1 = Number
                OctoberCaptionText1 = Number
                NovemberCaptionText1 = Number
                DecemberCaptionText1 = Number
            ElseIf (MainGroupCode = 4) Then
                ' Code 4 does no resource lookup. It labels the value with the master currency
                ' name and the percent with a literal "%". With MasterCurrencyName "USD", every
                ' month reads "USD" over "%".
                Dim percent As String = "%"
                JanuaryCaptionText1 = MasterCurrencyName
                FebruaryCaptionText1 = MasterCurrencyName
                MarchCaptionText1 = MasterCurrencyName
                AprilCaptionText1 = MasterCurrencyName
                MayCaptionText1 = MasterCurrencyName
                JuneCaptionText1 = MasterCurrencyName
                JulyCaptionText1 = MasterCurrencyName
                AugustCaptionText1 = MasterCurrencyName
                SeptemberCaptionText1 = MasterCurrencyName
                OctoberCaptionText1 = MasterCurrencyName
                NovemberCaptionText1 = MasterCurrencyName
                DecemberCaptionText1 = MasterCurrencyName

                ' The second line is the same literal "%" for all twelve months.
                JanuaryCaptionText2 = percent
                FebruaryCaptionText2 = percent
                MarchCaptionText2 = percent
                AprilCaptionText2 = percent
                MayCaptionText2 = percent
                JuneCaptionText2 = percent
                JulyCaptionText2 = percent
                AugustCaptionText2 = percent
                SeptemberCaptionText2 = percent
                OctoberCaptionText2 = percent
                NovemberCaptionText2 = percent
                DecemberCaptionText2 = percent
            ElseIf (MainGroupCode = 5) Then

                ' Code 5 builds both captions once from CommonText. With MasterCurrencyName "USD",
                ' the first is "USD", then the "or" text, then "%". The second is "%" followed by
                ' the "OfSales" text. No spaces are inserted between the parts, so any spacing
                ' must come from the resource texts.
                Dim res = Raldano.Daltedex.Resources.ResourceManager.GetResourceManagerObject(Raldano.Daltedex.Resources.ResourceType.CommonText)
                Dim percent As String = "%"
                Dim MoneyText As String = MasterCurrencyName + res.GetString("or") + percent
                Dim SalesTex As String = percent + res.GetString("OfSales")
                ' Both strings are shared by all twelve months, so a wording change belongs in the
                ' two lines above rather than per month.
                JanuaryCaptionText1 = MoneyText
                FebruaryCaptionText1 = MoneyText
                MarchCaptionText1 = MoneyText
                AprilCaptionText1 = MoneyText
                MayCaptionText1 = MoneyText
                JuneCaptionText1 = MoneyText
                JulyCaptionText1 = MoneyText
                AugustCaptionText1 = MoneyText
                SeptemberCaptionText1 = MoneyText
                OctoberCaptionText1 = MoneyText
                NovemberCaptionText1 = MoneyText
                DecemberCaptionText1 = MoneyText

                ' The second caption puts the percent sign first, unlike code 4, where it stands
                ' alone.
                JanuaryCaptionText2 = SalesTex
                FebruaryCaptionText2 = SalesTex
                MarchCaptionText2 = SalesTex
                AprilCaptionText2 = SalesTex
                MayCaptionText2 = SalesTex
                JuneCaptionText2 = SalesTex
                JulyCaptionText2 = SalesTex
                AugustCaptionText2 = SalesTex
                SeptemberCaptionText2 = SalesTex
                OctoberCaptionText2 = SalesTex
                NovemberCaptionText2 = SalesTex
                DecemberCaptionText2 = SalesTex

            ElseIf (MainGroupCode = 5) Then


                Dim res = Raldano.Daltedex.Resources.ResourceManager.GetResourceManagerObject(Raldano.Daltedex.Resources.ResourceType.CommonText)
                Dim percent As String = "%"
                Dim CurrencyText As String = res.GetString("Number") + "/" + "$"

                JanuaryCaptionText1 = CurrencyText
                FebruaryCaptionText1 = CurrencyText
                MarchCaptionText1 = CurrencyText
                AprilCaptionText1 = CurrencyText
                MayCaptionText1 = CurrencyText
                JuneCaptionText1 = CurrencyText
                JulyCaptionText1 = CurrencyText
                AugustCaptionText1 = CurrencyText
                SeptemberCaptionText1 = CurrencyText
                OctoberCaptionText1 = CurrencyText
                NovemberCaptionText1 = CurrencyText
                DecemberCaptionText1 = CurrencyText

                JanuaryCaptionText2 = percent
                FebruaryCaptionText2 = percent
                MarchCaptionText2 = percent
                AprilCaptionText2 = percent
                MayCaptionText2 = percent
                JuneCaptionText2 = percent
                JulyCaptionText2 = percent
                AugustCaptionText2 = percent
                SeptemberCaptionText2 = percent
                OctoberCaptionText2 = percent
                NovemberCaptionText2 = percent
                DecemberCaptionText2 = percent

            ElseIf (MainGroupCode = 5) Then


                Dim res = Raldano.Daltedex.Resources.ResourceManager.GetResourceManagerObject(Raldano.Daltedex.Resources.ResourceType.CommonText)
                Dim mon As String = "PAX"
                Dim NumberText As String = res.GetString("Days")
                JanuaryCaptionText1 = NumberText
                FebruaryCaptionText1 = NumberText
                MarchCaptionText1 = NumberText
                AprilCaptionText1 = NumberText
                MayCaptionText1 = NumberText
                JuneCaptionText1 = NumberText
                JulyCaptionText1 = NumberText
                AugustCaptionText1 = NumberText
                SeptemberCaptionText1 = NumberText
                OctoberCaptionText1 = NumberText
                NovemberCaptionText1 = NumberText
                DecemberCaptionText1 = NumberText

                JanuaryCaptionText2 = mon
                FebruaryCaptionText2 = mon
                MarchCaptionText2 = mon
                AprilCaptionText2 = mon
                MayCaptionText2 = mon
                JuneCaptionText2 = mon
                JulyCaptionText2 = mon
                AugustCaptionText2 = mon
                SeptemberCaptionText2 = mon
                OctoberCaptionText2 = mon
                NovemberCaptionText2 = mon
                DecemberCaptionText2 = mon

            End If
        End Sub

    End Class

End Namespace
