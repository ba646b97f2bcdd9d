Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Countries
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Daltedex.Resources.Countries", GetType(Countries).Assembly)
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
        
        Friend Shared ReadOnly Property ABW() As String
            Get
                Return ResourceManager.GetString("ABW", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AFG() As String
            Get
                Return ResourceManager.GetString("AFG", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AGO() As String
            Get
                Return ResourceManager.GetString("AGO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AIA() As String
            Get
                Return ResourceManager.GetString("AIA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ALA() As String
            Get
                Return ResourceManager.GetString("ALA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ALB() As String
            Get
                Return ResourceManager.GetString("ALB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ARE() As String
            Get
                Return ResourceManager.GetString("ARE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ARG() As String
            Get
                Return ResourceManager.GetString("ARG", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ARM() As String
            Get
                Return ResourceManager.GetString("ARM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ASM() As String
            Get
                Return ResourceManager.GetString("ASM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ATA() As String
            Get
                Return ResourceManager.GetString("ATA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ATF() As String
            Get
                Return ResourceManager.GetString("ATF", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ATG() As String
            Get
                Return ResourceManager.GetString("ATG", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AUS() As String
            Get
                Return ResourceManager.GetString("AUS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AUT() As String
            Get
                Return ResourceManager.GetString("AUT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AZE() As String
            Get
                Return ResourceManager.GetString("AZE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BDI() As String
            Get
                Return ResourceManager.GetString("BDI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BEL() As String
            Get
                Return ResourceManager.GetString("BEL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BEN() As String
            Get
                Return ResourceManager.GetString("BEN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BES() As String
            Get
                Return ResourceManager.GetString("BES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BFA() As String
            Get
                Return ResourceManager.GetString("BFA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BGD() As String
            Get
                Return ResourceManager.GetString("BGD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BGR() As String
            Get
                Return ResourceManager.GetString("BGR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BHR() As String
            Get
                Return ResourceManager.GetString("BHR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BHS() As String
            Get
                Return ResourceManager.GetString("BHS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BIH() As String
            Get
                Return ResourceManager.GetString("BIH", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BLM() As String
            Get
                Return ResourceManager.GetString("BLM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BLR() As String
            Get
                Return ResourceManager.GetString("BLR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BLZ() As String
            Get
                Return ResourceManager.GetString("BLZ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMU() As String
            Get
                Return ResourceManager.GetString("BMU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BOL() As String
            Get
                Return ResourceManager.GetString("BOL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BRA() As String
            Get
                Return ResourceManager.GetString("BRA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BRB() As String
            Get
                Return ResourceManager.GetString("BRB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BRN() As String
            Get
                Return ResourceManager.GetString("BRN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BTN() As String
            Get
                Return ResourceManager.GetString("BTN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BVT() As String
            Get
                Return ResourceManager.GetString("BVT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BWA() As String
            Get
                Return ResourceManager.GetString("BWA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CAF() As String
            Get
                Return ResourceManager.GetString("CAF", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CAN() As String
            Get
                Return ResourceManager.GetString("CAN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CCK() As String
            Get
                Return ResourceManager.GetString("CCK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CHE() As String
            Get
                Return ResourceManager.GetString("CHE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CHL() As String
            Get
                Return ResourceManager.GetString("CHL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CHN() As String
            Get
                Return ResourceManager.GetString("CHN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CIV() As String
            Get
                Return ResourceManager.GetString("CIV", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CMR() As String
            Get
                Return ResourceManager.GetString("CMR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property COD() As String
            Get
                Return ResourceManager.GetString("COD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property COG() As String
            Get
                Return ResourceManager.GetString("COG", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property COK() As String
            Get
                Return ResourceManager.GetString("COK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property COL() As String
            Get
                Return ResourceManager.GetString("COL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property COM() As String
            Get
                Return ResourceManager.GetString("COM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CPV() As String
            Get
                Return ResourceManager.GetString("CPV", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CRI() As String
            Get
                Return ResourceManager.GetString("CRI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CUB() As String
            Get
                Return ResourceManager.GetString("CUB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CUW() As String
            Get
                Return ResourceManager.GetString("CUW", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CXR() As String
            Get
                Return ResourceManager.GetString("CXR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CYM() As String
            Get
                Return ResourceManager.GetString("CYM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CYP() As String
            Get
                Return ResourceManager.GetString("CYP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CZE() As String
            Get
                Return ResourceManager.GetString("CZE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DEU() As String
            Get
                Return ResourceManager.GetString("DEU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DJI() As String
            Get
                Return ResourceManager.GetString("DJI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DMA() As String
            Get
                Return ResourceManager.GetString("DMA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DNK() As String
            Get
                Return ResourceManager.GetString("DNK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DOM() As String
            Get
                Return ResourceManager.GetString("DOM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DZA() As String
            Get
                Return ResourceManager.GetString("DZA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ECU() As String
            Get
                Return ResourceManager.GetString("ECU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EGY() As String
            Get
                Return ResourceManager.GetString("EGY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERI() As String
            Get
                Return ResourceManager.GetString("ERI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ESH() As String
            Get
                Return ResourceManager.GetString("ESH", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ESP() As String
            Get
                Return ResourceManager.GetString("ESP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EST() As String
            Get
                Return ResourceManager.GetString("EST", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ETH() As String
            Get
                Return ResourceManager.GetString("ETH", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FIN() As String
            Get
                Return ResourceManager.GetString("FIN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FJI() As String
            Get
                Return ResourceManager.GetString("FJI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FLK() As String
            Get
                Return ResourceManager.GetString("FLK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FRA() As String
            Get
                Return ResourceManager.GetString("FRA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FRO() As String
            Get
                Return ResourceManager.GetString("FRO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FSM() As String
            Get
                Return ResourceManager.GetString("FSM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GAB() As String
            Get
                Return ResourceManager.GetString("GAB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GBR() As String
            Get
                Return ResourceManager.GetString("GBR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GEO() As String
            Get
                Return ResourceManager.GetString("GEO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GGY() As String
            Get
                Return ResourceManager.GetString("GGY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GHA() As String
            Get
                Return ResourceManager.GetString("GHA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GIB() As String
            Get
                Return ResourceManager.GetString("GIB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GIN() As String
            Get
                Return ResourceManager.GetString("GIN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GLP() As String
            Get
                Return ResourceManager.GetString("GLP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GMB() As String
            Get
                Return ResourceManager.GetString("GMB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GNB() As String
            Get
                Return ResourceManager.GetString("GNB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GNQ() As String
            Get
                Return ResourceManager.GetString("GNQ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GRC() As String
            Get
                Return ResourceManager.GetString("GRC", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GRD() As String
            Get
                Return ResourceManager.GetString("GRD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GRL() As String
            Get
                Return ResourceManager.GetString("GRL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GTM() As String
            Get
                Return ResourceManager.GetString("GTM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GUF() As String
            Get
                Return ResourceManager.GetString("GUF", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GUM() As String
            Get
                Return ResourceManager.GetString("GUM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GUY() As String
            Get
                Return ResourceManager.GetString("GUY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HKG() As String
            Get
                Return ResourceManager.GetString("HKG", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HMD() As String
            Get
                Return ResourceManager.GetString("HMD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HND() As String
            Get
                Return ResourceManager.GetString("HND", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HRV() As String
            Get
                Return ResourceManager.GetString("HRV", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HTI() As String
            Get
                Return ResourceManager.GetString("HTI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HUN() As String
            Get
                Return ResourceManager.GetString("HUN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IDN() As String
            Get
                Return ResourceManager.GetString("IDN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IMN() As String
            Get
                Return ResourceManager.GetString("IMN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IND() As String
            Get
                Return ResourceManager.GetString("IND", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IOT() As String
            Get
                Return ResourceManager.GetString("IOT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IRL() As String
            Get
                Return ResourceManager.GetString("IRL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IRN() As String
            Get
                Return ResourceManager.GetString("IRN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IRQ() As String
            Get
                Return ResourceManager.GetString("IRQ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ISL() As String
            Get
                Return ResourceManager.GetString("ISL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ITA() As String
            Get
                Return ResourceManager.GetString("ITA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property JAM() As String
            Get
                Return ResourceManager.GetString("JAM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property JEY() As String
            Get
                Return ResourceManager.GetString("JEY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property JOR() As String
            Get
                Return ResourceManager.GetString("JOR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property JPN() As String
            Get
                Return ResourceManager.GetString("JPN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KAZ() As String
            Get
                Return ResourceManager.GetString("KAZ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KEN() As String
            Get
                Return ResourceManager.GetString("KEN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KGZ() As String
            Get
                Return ResourceManager.GetString("KGZ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KHM() As String
            Get
                Return ResourceManager.GetString("KHM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KIR() As String
            Get
                Return ResourceManager.GetString("KIR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KNA() As String
            Get
                Return ResourceManager.GetString("KNA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KOR() As String
            Get
                Return ResourceManager.GetString("KOR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KWT() As String
            Get
                Return ResourceManager.GetString("KWT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LAO() As String
            Get
                Return ResourceManager.GetString("LAO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LBN() As String
            Get
                Return ResourceManager.GetString("LBN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LBR() As String
            Get
                Return ResourceManager.GetString("LBR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LBY() As String
            Get
                Return ResourceManager.GetString("LBY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LCA() As String
            Get
                Return ResourceManager.GetString("LCA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LIE() As String
            Get
                Return ResourceManager.GetString("LIE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LKA() As String
            Get
                Return ResourceManager.GetString("LKA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LSO() As String
            Get
                Return ResourceManager.GetString("LSO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LTU() As String
            Get
                Return ResourceManager.GetString("LTU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LUX() As String
            Get
                Return ResourceManager.GetString("LUX", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LVA() As String
            Get
                Return ResourceManager.GetString("LVA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MAC() As String
            Get
                Return ResourceManager.GetString("MAC", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MAF() As String
            Get
                Return ResourceManager.GetString("MAF", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MAR() As String
            Get
                Return ResourceManager.GetString("MAR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MCO() As String
            Get
                Return ResourceManager.GetString("MCO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MDA() As String
            Get
                Return ResourceManager.GetString("MDA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MDG() As String
            Get
                Return ResourceManager.GetString("MDG", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MDV() As String
            Get
                Return ResourceManager.GetString("MDV", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MEX() As String
            Get
                Return ResourceManager.GetString("MEX", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MHL() As String
            Get
                Return ResourceManager.GetString("MHL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MKD() As String
            Get
                Return ResourceManager.GetString("MKD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MLI() As String
            Get
                Return ResourceManager.GetString("MLI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MLT() As String
            Get
                Return ResourceManager.GetString("MLT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MMR() As String
            Get
                Return ResourceManager.GetString("MMR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MNE() As String
            Get
                Return ResourceManager.GetString("MNE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MNG() As String
            Get
                Return ResourceManager.GetString("MNG", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MNP() As String
            Get
                Return ResourceManager.GetString("MNP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MOZ() As String
            Get
                Return ResourceManager.GetString("MOZ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MRT() As String
            Get
                Return ResourceManager.GetString("MRT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSR() As String
            Get
                Return ResourceManager.GetString("MSR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MTQ() As String
            Get
                Return ResourceManager.GetString("MTQ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MUS() As String
            Get
                Return ResourceManager.GetString("MUS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MWI() As String
            Get
                Return ResourceManager.GetString("MWI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MYS() As String
            Get
                Return ResourceManager.GetString("MYS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MYT() As String
            Get
                Return ResourceManager.GetString("MYT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NAM() As String
            Get
                Return ResourceManager.GetString("NAM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NCL() As String
            Get
                Return ResourceManager.GetString("NCL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NER() As String
            Get
                Return ResourceManager.GetString("NER", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NFK() As String
            Get
                Return ResourceManager.GetString("NFK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NGA() As String
            Get
                Return ResourceManager.GetString("NGA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NIC() As String
            Get
                Return ResourceManager.GetString("NIC", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NIU() As String
            Get
                Return ResourceManager.GetString("NIU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NLD() As String
            Get
                Return ResourceManager.GetString("NLD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NOR() As String
            Get
                Return ResourceManager.GetString("NOR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NPL() As String
            Get
                Return ResourceManager.GetString("NPL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NRU() As String
            Get
                Return ResourceManager.GetString("NRU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NZL() As String
            Get
                Return ResourceManager.GetString("NZL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OMN() As String
            Get
                Return ResourceManager.GetString("OMN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PAK() As String
            Get
                Return ResourceManager.GetString("PAK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PAN() As String
            Get
                Return ResourceManager.GetString("PAN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PCN() As String
            Get
                Return ResourceManager.GetString("PCN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PER() As String
            Get
                Return ResourceManager.GetString("PER", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PHL() As String
            Get
                Return ResourceManager.GetString("PHL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PLW() As String
            Get
                Return ResourceManager.GetString("PLW", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PNG() As String
            Get
                Return ResourceManager.GetString("PNG", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property POL() As String
            Get
                Return ResourceManager.GetString("POL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PRI() As String
            Get
                Return ResourceManager.GetString("PRI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PRK() As String
            Get
                Return ResourceManager.GetString("PRK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PRT() As String
            Get
                Return ResourceManager.GetString("PRT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PRY() As String
            Get
                Return ResourceManager.GetString("PRY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PSE() As String
            Get
                Return ResourceManager.GetString("PSE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PYF() As String
            Get
                Return ResourceManager.GetString("PYF", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property QAT() As String
            Get
                Return ResourceManager.GetString("QAT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property REU() As String
            Get
                Return ResourceManager.GetString("REU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ROU() As String
            Get
                Return ResourceManager.GetString("ROU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RUS() As String
            Get
                Return ResourceManager.GetString("RUS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RWA() As String
            Get
                Return ResourceManager.GetString("RWA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SAU() As String
            Get
                Return ResourceManager.GetString("SAU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SDN() As String
            Get
                Return ResourceManager.GetString("SDN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SEN() As String
            Get
                Return ResourceManager.GetString("SEN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SGP() As String
            Get
                Return ResourceManager.GetString("SGP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SGS() As String
            Get
                Return ResourceManager.GetString("SGS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SHN() As String
            Get
                Return ResourceManager.GetString("SHN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SJM() As String
            Get
                Return ResourceManager.GetString("SJM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SLB() As String
            Get
                Return ResourceManager.GetString("SLB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SLE() As String
            Get
                Return ResourceManager.GetString("SLE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SLV() As String
            Get
                Return ResourceManager.GetString("SLV", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SMR() As String
            Get
                Return ResourceManager.GetString("SMR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SOM() As String
            Get
                Return ResourceManager.GetString("SOM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SPM() As String
            Get
                Return ResourceManager.GetString("SPM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SRB() As String
            Get
                Return ResourceManager.GetString("SRB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SSD() As String
            Get
                Return ResourceManager.GetString("SSD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STP() As String
            Get
                Return ResourceManager.GetString("STP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SUR() As String
            Get
                Return ResourceManager.GetString("SUR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SVK() As String
            Get
                Return ResourceManager.GetString("SVK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SVN() As String
            Get
                Return ResourceManager.GetString("SVN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SWE() As String
            Get
                Return ResourceManager.GetString("SWE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SWZ() As String
            Get
                Return ResourceManager.GetString("SWZ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SXM() As String
            Get
                Return ResourceManager.GetString("SXM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SYC() As String
            Get
                Return ResourceManager.GetString("SYC", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SYR() As String
            Get
                Return ResourceManager.GetString("SYR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TCA() As String
            Get
                Return ResourceManager.GetString("TCA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TCD() As String
            Get
                Return ResourceManager.GetString("TCD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TGO() As String
            Get
                Return ResourceManager.GetString("TGO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property THA() As String
            Get
                Return ResourceManager.GetString("THA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TJK() As String
            Get
                Return ResourceManager.GetString("TJK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TKL() As String
            Get
                Return ResourceManager.GetString("TKL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TKM() As String
            Get
                Return ResourceManager.GetString("TKM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TLS() As String
            Get
                Return ResourceManager.GetString("TLS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TON() As String
            Get
                Return ResourceManager.GetString("TON", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TTO() As String
            Get
                Return ResourceManager.GetString("TTO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TUN() As String
            Get
                Return ResourceManager.GetString("TUN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TUR() As String
            Get
                Return ResourceManager.GetString("TUR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TUV() As String
            Get
                Return ResourceManager.GetString("TUV", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TWN() As String
            Get
                Return ResourceManager.GetString("TWN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TZA() As String
            Get
                Return ResourceManager.GetString("TZA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UGA() As String
            Get
                Return ResourceManager.GetString("UGA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UKR() As String
            Get
                Return ResourceManager.GetString("UKR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UMI() As String
            Get
                Return ResourceManager.GetString("UMI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property URY() As String
            Get
                Return ResourceManager.GetString("URY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property USA() As String
            Get
                Return ResourceManager.GetString("USA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UZB() As String
            Get
                Return ResourceManager.GetString("UZB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VAT() As String
            Get
                Return ResourceManager.GetString("VAT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VCT() As String
            Get
                Return ResourceManager.GetString("VCT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VEN() As String
            Get
                Return ResourceManager.GetString("VEN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VGB() As String
            Get
                Return ResourceManager.GetString("VGB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VIR() As String
            Get
                Return ResourceManager.GetString("VIR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VNM() As String
            Get
                Return ResourceManager.GetString("VNM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VUT() As String
            Get
                Return ResourceManager.GetString("VUT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WLF() As String
            Get
                Return ResourceManager.GetString("WLF", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WSM() As String
            Get
                Return ResourceManager.GetString("WSM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YEM() As String
            Get
                Return ResourceManager.GetString("YEM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZAF() As String
            Get
                Return ResourceManager.GetString("ZAF", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZMB() As String
            Get
                Return ResourceManager.GetString("ZMB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZWE() As String
            Get
                Return ResourceManager.GetString("ZWE", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Currencies
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Daltedex.Resources.Currencies", GetType(Currencies).Assembly)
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
        
        Friend Shared ReadOnly Property AED() As String
            Get
                Return ResourceManager.GetString("AED", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EGP() As String
            Get
                Return ResourceManager.GetString("EGP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EUR() As String
            Get
                Return ResourceManager.GetString("EUR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GBP() As String
            Get
                Return ResourceManager.GetString("GBP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ILS() As String
            Get
                Return ResourceManager.GetString("ILS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IQD() As String
            Get
                Return ResourceManager.GetString("IQD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property JOD() As String
            Get
                Return ResourceManager.GetString("JOD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KES() As String
            Get
                Return ResourceManager.GetString("KES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KWD() As String
            Get
                Return ResourceManager.GetString("KWD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LBP() As String
            Get
                Return ResourceManager.GetString("LBP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OMR() As String
            Get
                Return ResourceManager.GetString("OMR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property QAR() As String
            Get
                Return ResourceManager.GetString("QAR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SAR() As String
            Get
                Return ResourceManager.GetString("SAR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCR() As String
            Get
                Return ResourceManager.GetString("SCR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SYR() As String
            Get
                Return ResourceManager.GetString("SYR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property USD() As String
            Get
                Return ResourceManager.GetString("USD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YER() As String
            Get
                Return ResourceManager.GetString("YER", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
